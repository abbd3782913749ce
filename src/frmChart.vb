' Plots the price history of a clsBTMercato's runners in a ScottPlot chart and refreshes it as new
' history samples arrive. SetDatiMercato builds a menu entry for each runner, sizes the plot
' arrays and calls CambiaTipoDato. CambiaTipoDato picks the axis formatters and titles for the
' checked data mode and then calls rappresentaGrafici. The first run of rappresentaGrafici creates
' the scatter, fill and percentage plottables, and later runs only update them in place.
' HistoryDataAdded redraws once every PassoAggTicks events while the market is not closed.
' DisegnaOrdini and DisegnaSaldo instead clear the plot and draw a one-off performance or balance
' chart.
Imports ScottPlot
Imports ScottPlot.Plottable

Public Class frmChart
    ''' <summary>
    ''' Last index handled by ForzaSingolaSelezione. A repeated call with the same index returns
    ''' without touching the menu or redrawing. It starts at 0.
    ''' </summary>
    Private singolaselforzataindex As Integer
    ''' <summary>
    ''' Number of recent samples to show when DatiRecenti zoom is on. rappresentaGrafici multiplies
    ''' it by TimeFrameGraficiSec to get the width of the X window in seconds.
    ''' </summary>
    Private QTADATIREC As Integer
    Public eratopmost As Boolean

    ''' <summary>
    ''' Kept in a field so m_btmercato_DivieneAperto can restore the normal title after the
    ''' suspended or closed title has replaced it.
    ''' </summary>
    Private TitoloGrafico As String = ""
    Private titoloAsseY As String = ""
    ''' <summary>
    ''' Picks the legend corner used by MostraLegendaToolStripMenuItem_Click: upper right when set,
    ''' upper left otherwise.
    ''' </summary>
    Public tiposaldo As Boolean
    ''' <summary>
    ''' False until rappresentaGrafici has added the per-runner plots. Once true, later runs call
    ''' Update on scatteredplots and scatteredplots2, so those arrays must already hold the plots.
    ''' </summary>
    Private m_primarappr_fatta As Boolean
    ''' <summary>
    ''' Same role as m_primarappr_fatta, but for the two scatteredplotsPB plots of the percentage
    ''' view.
    ''' </summary>
    Private m_primarapprPB_fatta As Boolean


    ''' <summary>
    ''' Counts HistoryDataAdded events received while the market is not closed. It is never reset,
    ''' so a new step takes effect from the current count.
    ''' </summary>
    Private ContatoreAggTicks As Long
    ''' <summary>
    ''' For example, with a step of 3 the redraw happens on the 3rd, 6th, 9th, … event, because the
    ''' handler tests ContatoreAggTicks Mod PassoAggTicks = 0.
    ''' </summary>
    Private PassoAggTicks As Integer = 3 ' ogni quante variazioni di dati viene fatta una nuova rappresentazione


    ''' <summary>
    ''' Set from the catalogue runner count. Runner loops go from 1 to this value and index the plot
    ''' arrays with i - 1.
    ''' </summary>
    Private m_numerorunners As Integer


    ''' <summary>
    ''' A single crosshair, added to the plot in the constructor and hidden until the mouse moves
    ''' with measurement lines on. CambiaTipoDato swaps its Y label formatter so the crosshair
    ''' matches the linear or log10 scale.
    ''' </summary>
    Private chplot As ScottPlot.Plottable.Crosshair

    ''' <summary>
    ''' One plot per runner holding the main series (myData), with the runner's colour and name as
    ''' its legend label.
    ''' </summary>
    Private scatteredplots() As ScottPlot.Plottable.ScatterPlot
    ''' <summary>
    ''' Second series per runner. It holds batl in spread mode and is otherwise the same array as
    ''' the main series, and it is visible only in spread mode.
    ''' </summary>
    Private scatteredplots2() As ScottPlot.Plottable.ScatterPlot

    ''' <summary>
    ''' Fill between the two series of each runner. An element stays Nothing when the runner had too
    ''' few points on the first draw.
    ''' </summary>
    Private polygons() As ScottPlot.Plottable.Polygon

    ''' <summary>
    ''' Two slots: element 0 plots percpunta and element 1 plots percbanca, both against the
    ''' market-level datix.
    ''' </summary>
    Private scatteredplotsPB() As ScottPlot.Plottable.ScatterPlot


    ''' <summary>
    ''' Declared WithEvents, so the DivieneSospeso, DivieneAperto, DivieneChiuso and
    ''' HistoryDataAdded handlers follow whichever market is assigned here.
    ''' </summary>
    Private WithEvents m_btmercato As clsBTMercato

    Public Sub New()
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Detaches the control's default right-click handler, so a right click on the plot does
        ' not run ScottPlot's built-in action.
        RemoveHandler Me.FormsPlot1.RightClicked, AddressOf FormsPlot1.DefaultRightClickEvent

        ' The crosshair is created before any series exists. Its first formatters are linear
        ' values on Y and times of day on X.
        If chplot Is Nothing Then
            chplot = FormsPlot1.Plot.AddCrosshair(0, 0)
            chplot.IsVisible = False
            chplot.HorizontalLine.PositionFormatter = AddressOf yTickLabels
            chplot.VerticalLine.PositionFormatter = AddressOf xTickLabels
        End If
        ' ZoomAuto 0, 1 and 2 check Nessuno, TuttiIDati and DatiRecenti in turn. Any other value
        ' leaves all three unchecked, and rappresentaGrafici then changes no axis limits.
        Me.NessunoToolStripMenuItem.Checked = modOpzioni.BTOptions.LinearCharts.ZoomAuto = 0
        Me.TuttiIDatiToolStripMenuItem.Checked = modOpzioni.BTOptions.LinearCharts.ZoomAuto = 1
        Me.DatiRecentiToolStripMenuItem.Checked = modOpzioni.BTOptions.LinearCharts.ZoomAuto = 2

        ' Maps the stored frequency to the redraw step. Case 3 and any value not listed only tick
        ' the 3-tick entry and keep the field's initial step of 3.
        Select Case modOpzioni.BTOptions.LinearCharts.FreqAggSec

            Case 1
                Me.Ogni1TickToolStripMenuItem.Checked = True
                Me.PassoAggTicks = 1
            Case 2
                Me.Ogni2TicksToolStripMenuItem.Checked = True
                Me.PassoAggTicks = 2
            Case 3
                Me.Ogni3TicksToolStripMenuItem.Checked = True
            Case 4
                Me.Ogni4TicksToolStripMenuItem.Checked = True
                Me.PassoAggTicks = 4
            Case 5
                Me.Ogni5TicksToolStripMenuItem.Checked = True
                Me.PassoAggTicks = 5
            Case 10
                Me.Ogni10TicksToolStripMenuItem.Checked = True
                Me.PassoAggTicks = 10
            Case Else
                Me.Ogni3TicksToolStripMenuItem.Checked = True
        End Select


        ' Preselects the third entry and reads QTADATIREC from it. If the change handler fires
        ' here, rappresentaGrafici returns at once because no market has been set yet.
        Me.TS_QTARecenti.SelectedIndex = 2
        QTADATIREC = BTCint(TS_QTARecenti.SelectedItem)

        ' In dark theme mode the window frame and every child control get the dark colour scheme.
        If GLOB_ISTEMASCURO = True Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
        End If


    End Sub


    ''' <summary>
    ''' In price modes the plotted Y values are log10 of prices. This formatter turns a tick back
    ''' into a price with 10^y and passes it to QuotaValidaPiuVicina before formatting with up to
    ''' two decimals. For example, y = 1 becomes 10 before that call. Ticks at 30 or above return
    ''' "0" without computing the power. Any exception gives Nothing.
    ''' </summary>
    Private Shared Function ylogTickLabels(y As Double) As String
        Try
            If y >= 30 Then
                Return CStr(0)
            End If
            Return QuotaValidaPiuVicina(System.Math.Pow(10, y), True).ToString("#0.##", BTNUMBERFORMAT)
        Catch ex As System.Exception

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Linear labels with up to two decimals in BTNUMBERFORMAT, so 2 shows as "2" and 1.256 as
    ''' "1.26". Any exception gives Nothing.
    ''' </summary>
    Private Shared Function yTickLabels(y As Double) As String
        Try
            Return y.ToString("#0.##", BTNUMBERFORMAT)
        Catch ex As System.Exception

        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' X values are OLE Automation dates. They are shown with the culture's long time pattern
    ''' ("T").
    ''' </summary>
    Private Shared Function xTickLabels(x As Double) As String
        Try
            Return System.DateTime.FromOADate(x).ToString("T")
        Catch ex As System.Exception

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Called only from the percentage branch of CambiaTipoDato, which is reached only when the
    ''' spread item is unchecked. So the second series and the fills are hidden here along with the
    ''' main series. Punta and Banca are both re-checked, so both percentage lines start visible.
    ''' </summary>
    Private Sub CreaLegendaPB()
        Try


            Me.PuntaToolStripMenuItem.Checked = True
            Me.BancaToolStripMenuItem.Checked = True

            If m_primarapprPB_fatta Then
                Me.scatteredplotsPB(0).IsVisible = True
                Me.scatteredplotsPB(1).IsVisible = True
            End If

            If m_primarappr_fatta Then
                ' Runs only after the per-runner plots exist, because before that the arrays hold
                ' Nothing.
                For i As Integer = 1 To m_numerorunners
                    Me.scatteredplots(i - 1).IsVisible = False
                    Me.scatteredplots2(i - 1).IsVisible = Me.SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Checked
                    If Not Me.polygons(i - 1) Is Nothing Then Me.polygons(i - 1).IsVisible = Me.SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Checked
                Next
            End If


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only stores the market, which hooks the WithEvents handlers. It sets no chart flag, builds
    ''' no menus and sizes no arrays.
    ''' </summary>
    Public Sub SetMercatoCandele(ByVal miomercato As clsBTMercato)
        m_btmercato = miomercato

    End Sub

    ''' <summary>
    ''' Main entry point. It must run before any redraw can draw runner series, because it sizes the
    ''' plot arrays and fills the selection menu that rappresentaGrafici reads.
    ''' </summary>
    Public Sub SetDatiMercato(ByVal miomercato As clsBTMercato)
        Try
            m_btmercato = miomercato
            m_btmercato.ChartActiveOnMkt = True ' in modo da agganciare alla lettura dei dati  la chiamata per aggiornare il grafico

            ' The runner count from the catalogue decides the length of every per-runner array
            ' below.
            Me.m_numerorunners = m_btmercato.btMarketcatalogue.runners.Count
            Dim nome As String

            For i As Integer = 1 To m_btmercato.btMarketcatalogue.runners.Count
                nome = m_btmercato.BTRunner(i).selectionNameWH
                ' Position of the same runner inside btMarketbook.runners, used to read its status
                ' for the menu label suffix.
                Dim idx As Integer = m_btmercato.BTRunner(i).idB0SuMarketBook

                If m_btmercato.btMarketbook.runners(idx).status = RunnerStatus.REMOVED Then
                    nome = nome & " | " & My.Resources.RisorseBT.RIMOSSA
                ElseIf m_btmercato.btMarketbook.runners(idx).status = RunnerStatus.HIDDEN Then
                    nome = nome & " | " & My.Resources.RisorseBT.NASCOSTA
                End If

                ' Tag holds the 1-based runner position. rappresentaGrafici and
                ' ForzaSingolaSelezione match items by it, and the bulk handlers skip items with
                ' no Tag. Every runner starts checked.
                Dim item As ToolStripMenuItem = Me.SelezioniToolStripMenuItem.DropDownItems.Add(nome)
                item.Tag = i
                item.Checked = True
                AddHandler item.Click, AddressOf mnuselezione_click


                If GLOB_ISTEMASCURO Then
                    ApplicaSchemaColoriAControllo(item)
                End If


            Next

            Me.FormsPlot1.Plot.Style(ScottPlot.Style.Blue1)

            ' Small footer text in the lower-left corner with the current year and application
            ' name, with no margin, border or background.
            Dim myAnnotation = FormsPlot1.Plot.AddAnnotation("© " & Now.Year.ToString & ChrW(160) & GLOB_APPNAME, ScottPlot.Alignment.LowerLeft)
            myAnnotation.MarginX = 0
            myAnnotation.MarginY = 0
            myAnnotation.BackgroundColor = System.Drawing.Color.Transparent
            myAnnotation.Font.Size = 9
            myAnnotation.Font.Color = System.Drawing.Color.White
            myAnnotation.Border = False


            ' The X values are treated as DateTime OADates and labelled as hours and minutes.
            FormsPlot1.Plot.XAxis.DateTimeFormat(True)
            FormsPlot1.Plot.XAxis.TickLabelFormat("HH:mm", True)

            FormsPlot1.Refresh()

            ' One slot per runner. With zero runners these become empty arrays and the drawing
            ' loop does not run.
            ReDim scatteredplots(m_numerorunners - 1)
            ReDim scatteredplots2(m_numerorunners - 1)
            ReDim polygons(m_numerorunners - 1)

            ReDim scatteredplotsPB(1)

            ' impostazioni legenda
            Dim myLegend = FormsPlot1.Plot.Legend(False, ScottPlot.Alignment.LowerRight)
            myLegend.Location = ScottPlot.Alignment.UpperLeft
            myLegend.AntiAlias = True
            myLegend.FontSize = 12
            myLegend.FillColor = System.Drawing.Color.FromArgb(0, 0, 70)
            myLegend.FontColor = System.Drawing.Color.WhiteSmoke
            myLegend.IsVisible = Me.MostraLegendaToolStripMenuItem.Checked

            ' Sets titles and formatters for the default checked mode and performs the first draw.
            CambiaTipoDato()

        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Toggles the clicked runner entry through late binding on sender, then redraws so the
    ''' runner's plots follow the new check state.
    ''' </summary>
    Private Sub mnuselezione_click(sender As Object, e As EventArgs)
        Try

            sender.checked = Not sender.checked
            Me.rappresentaGrafici()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' The first checked mode in this ElseIf order wins. The four price modes install the log
    ''' formatters because rappresentaGrafici plots log10 of those series. WOM, matched totals and
    ''' percentages use linear labels.
    ''' </summary>
    Private Sub CambiaTipoDato()
        ' The runner menu is hidden in percentage mode, where per-runner series are hidden. The
        ' Punta/Banca submenu appears only in that mode.
        Me.SelezioniToolStripMenuItem.Visible = Not Me.PercentualePuntaBancaDelBook2ToolStripMenuItem.Checked
        Me.PercBookToolStripMenuItem.Visible = Me.PercentualePuntaBancaDelBook2ToolStripMenuItem.Checked


        If Me.UltimaQuotaScambiataToolStripMenuItem.Checked Then
            Me.chplot.HorizontalLine.PositionFormatter = AddressOf ylogTickLabels

            Me.FormsPlot1.Plot.YAxis.TickLabelFormat(AddressOf ylogTickLabels)
            TitoloGrafico = My.Resources.RisorseBT.Ultima_Quota_Scambiata
            titoloAsseY = My.Resources.RisorseBT.Quota

        ElseIf Me.MigliorPrezzoPuntaToolStripMenuItem.Checked Then
            Me.chplot.HorizontalLine.PositionFormatter = AddressOf ylogTickLabels

            Me.FormsPlot1.Plot.YAxis.TickLabelFormat(AddressOf ylogTickLabels)
            TitoloGrafico = My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_2MQP ' "Miglior prezzo Punta"
            titoloAsseY = My.Resources.RisorseBT.Quota

        ElseIf Me.SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Checked Then
            Me.chplot.HorizontalLine.PositionFormatter = AddressOf ylogTickLabels

            Me.FormsPlot1.Plot.YAxis.TickLabelFormat(AddressOf ylogTickLabels)
            TitoloGrafico = SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Text
            titoloAsseY = My.Resources.RisorseBT.Quota

        ElseIf Me.MigliorPrezzoBancaToolStripMenuItem.Checked Then
            Me.chplot.HorizontalLine.PositionFormatter = AddressOf ylogTickLabels

            Me.FormsPlot1.Plot.YAxis.TickLabelFormat(AddressOf ylogTickLabels)
            TitoloGrafico = My.Resources.RisorseBT.ENUM_STRTG_tipoQuotaScommessa_3MQB ' "Miglior prezzo Banca"
            titoloAsseY = My.Resources.RisorseBT.Quota

        ElseIf Me.WOMToolStripMenuItem.Checked Then
            TitoloGrafico = "Weight Of Money"
            titoloAsseY = "WOM"
            Me.chplot.HorizontalLine.PositionFormatter = AddressOf yTickLabels

            Me.FormsPlot1.Plot.YAxis.TickLabelFormat(AddressOf yTickLabels)

        ElseIf Me.TotaleAbbinateToolStripMenuItem.Checked Then
            titoloAsseY = "Euro"
            TitoloGrafico = My.Resources.RisorseBT.Totale_Abbinate
            Me.chplot.HorizontalLine.PositionFormatter = AddressOf yTickLabels

            Me.FormsPlot1.Plot.YAxis.TickLabelFormat(AddressOf yTickLabels)

        ElseIf Me.PercentualePuntaBancaDelBook2ToolStripMenuItem.Checked Then
            titoloAsseY = "%"
            TitoloGrafico = My.Resources.RisorseBT.CONDIZIONE_PercentualeBookMKT

            Call CreaLegendaPB()

            Me.chplot.HorizontalLine.PositionFormatter = AddressOf yTickLabels

            Me.FormsPlot1.Plot.YAxis.TickLabelFormat(AddressOf yTickLabels)
        End If

        ' Redraws first, then sets the axis label and title, and puts the market title plus the
        ' mode name in the window caption.
        rappresentaGrafici()
        FormsPlot1.Plot.YAxis.Label(titoloAsseY)
        FormsPlot1.Plot.Title(TitoloGrafico, True, System.Drawing.Color.White)
        Me.Text = m_btmercato.getTitoloMercato(False) & " | " & TitoloGrafico
    End Sub


    ''' <summary>
    ''' Draws or updates every series for the current mode, then applies the zoom option. It returns
    ''' early while no market or no samples exist. Any exception is swallowed, so a failed redraw
    ''' leaves the previous picture.
    ''' </summary>
    Private Sub rappresentaGrafici()
        Try
            If m_btmercato Is Nothing Then Return
            If m_btmercato.HistoryMarketData.numerovalori <= 0 Then Return ' non è il caso che sia 0

            ' The percentage view plots two market-level series and ignores the runner menu.
            If PercentualePuntaBancaDelBook2ToolStripMenuItem.Checked Then

                If m_primarapprPB_fatta = False Then

                    ' NaN samples leave a gap in the line instead of joining the points on either
                    ' side.
                    Me.scatteredplotsPB(0) = FormsPlot1.Plot.AddScatter(m_btmercato.HistoryMarketData.datix, m_btmercato.HistoryMarketData.percpunta, modOpzioni.BTOptions.Colori.COLORESFONDOPUNTA, lineWidth:=2, markerSize:=0, ScottPlot.MarkerShape.none, ScottPlot.LineStyle.Solid, label:="Perc Punta")
                    Me.scatteredplotsPB(0).OnNaN = Plottable.ScatterPlot.NanBehavior.Gap

                    Me.scatteredplotsPB(1) = FormsPlot1.Plot.AddScatter(m_btmercato.HistoryMarketData.datix, m_btmercato.HistoryMarketData.percbanca, modOpzioni.BTOptions.Colori.COLORESFONDOBANCA, lineWidth:=2, markerSize:=0, ScottPlot.MarkerShape.none, ScottPlot.LineStyle.Solid, label:="Perc Banca")
                    Me.scatteredplotsPB(1).OnNaN = Plottable.ScatterPlot.NanBehavior.Gap

                    m_primarapprPB_fatta = True

                Else

                    ' Update swaps in the current arrays on the existing plots, so no duplicate
                    ' legend entries appear.
                    Me.scatteredplotsPB(0).Update(m_btmercato.HistoryMarketData.datix, m_btmercato.HistoryMarketData.percpunta)
                    Me.scatteredplotsPB(1).Update(m_btmercato.HistoryMarketData.datix, m_btmercato.HistoryMarketData.percbanca)


                End If

                Me.scatteredplotsPB(0).IsVisible = Me.PuntaToolStripMenuItem.Checked
                Me.scatteredplotsPB(1).IsVisible = Me.BancaToolStripMenuItem.Checked


            Else

                ' The null checks matter because the percentage plots exist only after the
                ' percentage view has been shown once.
                If Not Me.scatteredplotsPB(0) Is Nothing Then
                    Me.scatteredplotsPB(0).IsVisible = False
                End If

                If Not Me.scatteredplotsPB(1) Is Nothing Then
                    Me.scatteredplotsPB(1).IsVisible = False
                End If

                Dim checked As Boolean
                For i As Integer = 1 To m_numerorunners

                    ' Finds the menu entry whose Tag equals the runner position to read whether
                    ' that runner is shown.
                    For Each item As ToolStripMenuItem In Me.SelezioniToolStripMenuItem.DropDownItems.OfType(Of ToolStripMenuItem)()
                        If i = item.Tag Then
                            checked = item.Checked
                            Exit For
                        End If
                    Next item

                    Dim myData() As Double
                    Dim myData2() As Double

                    ' Price modes plot log10 values through Tools.Log10. For example, a price of
                    ' 2.0 plots at about 0.301 and one of 10 at 1. Only spread mode gives the
                    ' second series different data (batl against batb). Other modes point both at
                    ' the same array, so the fill between them has zero height.
                    If Me.UltimaQuotaScambiataToolStripMenuItem.Checked Then
                        myData = ScottPlot.Tools.Log10(m_btmercato.HistoryRunnerData(i - 1).lastprices)
                        myData2 = myData
                    ElseIf Me.MigliorPrezzoPuntaToolStripMenuItem.Checked Then
                        myData = ScottPlot.Tools.Log10(m_btmercato.HistoryRunnerData(i - 1).batb)
                        myData2 = myData
                    ElseIf Me.MigliorPrezzoBancaToolStripMenuItem.Checked Then
                        myData = Tools.Log10(m_btmercato.HistoryRunnerData(i - 1).batl)
                        myData2 = myData
                    ElseIf Me.SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Checked Then
                        myData = Tools.Log10(m_btmercato.HistoryRunnerData(i - 1).batb)
                        myData2 = Tools.Log10(m_btmercato.HistoryRunnerData(i - 1).batl)
                    ElseIf Me.WOMToolStripMenuItem.Checked Then
                        myData = m_btmercato.HistoryRunnerData(i - 1).woms
                        myData2 = myData
                    ElseIf Me.TotaleAbbinateToolStripMenuItem.Checked Then
                        myData = m_btmercato.HistoryRunnerData(i - 1).cumvolumes
                        myData2 = myData
                    End If

                    ' The same colour is used for both lines and the fill, so a runner reads as
                    ' one band.
                    Dim mycolor As System.Drawing.Color = GetColoreSelezione(i)


                    If m_primarappr_fatta = False Then
                        scatteredplots(i - 1) = FormsPlot1.Plot.AddScatter(m_btmercato.HistoryRunnerData(i - 1).datix, myData, mycolor, lineWidth:=2, markerSize:=0, ScottPlot.MarkerShape.none, ScottPlot.LineStyle.Solid, label:=m_btmercato.BTRunner(i).selectionNameWH)
                        scatteredplots(i - 1).OnNaN = Plottable.ScatterPlot.NanBehavior.Gap

                        scatteredplots2(i - 1) = FormsPlot1.Plot.AddScatter(m_btmercato.HistoryRunnerData(i - 1).datix, myData2, mycolor, lineWidth:=2, markerSize:=0, ScottPlot.MarkerShape.none, ScottPlot.LineStyle.Solid, label:=m_btmercato.BTRunner(i).selectionNameWH)
                        scatteredplots2(i - 1).OnNaN = Plottable.ScatterPlot.NanBehavior.Gap

                        ' UBound above 2 means at least four points, indices 0 to 3.
                        If UBound(m_btmercato.HistoryRunnerData(i - 1).datix) > 2 Then ' non si riescono a disegnare poligoni con meno di 3 dati
                            polygons(i - 1) = FormsPlot1.Plot.AddFill(m_btmercato.HistoryRunnerData(i - 1).datix, myData, m_btmercato.HistoryRunnerData(i - 1).datix, myData2, mycolor)
                        End If

                    Else

                        ' Later runs update both lines, then remove and rebuild the fill because
                        ' its outline depends on the new arrays.
                        scatteredplots(i - 1).Update(m_btmercato.HistoryRunnerData(i - 1).datix, myData)
                        scatteredplots2(i - 1).Update(m_btmercato.HistoryRunnerData(i - 1).datix, myData2)
                        FormsPlot1.Plot.Remove(polygons(i - 1))
                        polygons(i - 1) = FormsPlot1.Plot.AddFill(m_btmercato.HistoryRunnerData(i - 1).datix, myData, m_btmercato.HistoryRunnerData(i - 1).datix, myData2, mycolor)
                    End If

                    ' The main line follows the runner's menu check. The second line and the fill
                    ' show only when the runner is checked and spread mode is on.
                    scatteredplots(i - 1).IsVisible = checked
                    scatteredplots2(i - 1).IsVisible = checked And Me.SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Checked

                    If Not polygons(i - 1) Is Nothing Then polygons(i - 1).IsVisible = scatteredplots2(i - 1).IsVisible

                Next

                ' Set after the loop, so the next run takes the Update path for every runner.
                m_primarappr_fatta = True
            End If
            FormsPlot1.Render(False, False)

            ' TuttiIDati fits all data with 10% margins. DatiRecenti fits Y and shows the last
            ' TimeFrameGraficiSec × QTADATIREC seconds: for example 10 s × 30 gives the last 300
            ' s. Nessuno leaves the axes where the user put them.
            If Me.TuttiIDatiToolStripMenuItem.Checked Then
                Me.FormsPlot1.Plot.AxisAuto(0.1, 0.1)

            ElseIf Me.DatiRecentiToolStripMenuItem.Checked Then

                FormsPlot1.Plot.AxisAutoY(0.1)
                Me.FormsPlot1.Plot.SetAxisLimitsX(Now.AddSeconds(-m_btmercato.TimeFrameGraficiSec * QTADATIREC).ToOADate, Now.ToOADate)
            End If
            Me.FormsPlot1.Update()
            Me.FormsPlot1.Refresh()
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' When MouseSuLadder is on, only the runner whose Tag equals indiceB1 (1-based) stays checked
    ''' and all others are unchecked. Calling again with the same index does nothing.
    ''' </summary>
    Public Sub ForzaSingolaSelezione(ByVal indiceB1 As Integer)
        If Me.MouseSuLadderToolStripMenuItem.Checked Then

            If indiceB1 <> Me.singolaselforzataindex Then

                For Each item As ToolStripMenuItem In Me.SelezioniToolStripMenuItem.DropDownItems.OfType(Of ToolStripMenuItem)()
                    If Not (item.Tag Is Nothing) Then
                        item.Checked = (item.Tag = indiceB1)
                    End If
                Next item

                singolaselforzataindex = indiceB1
                Me.rappresentaGrafici()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Replaces the market chart with one performance series. Plot.Clear removes every plottable,
    ''' including the crosshair, so the measurement-lines menu is hidden too. The runner selection
    ''' and zoom menus are hidden as well.
    ''' </summary>
    Public Sub DisegnaOrdini(ByVal AO_date() As Double, ByVal datiperformance() As Double, ByVal nomeserie As String)
        Try
            Me.SelezioniToolStripMenuItem.Visible = False
            Me.LineeDiMisuraToolStripMenuItem.Visible = False
            Me.ZoomAutomaticoToolStripMenuItem.Visible = False

            Me.FormsPlot1.Plot.Clear()
            Me.FormsPlot1.Plot.Style(ScottPlot.Style.Blue1)

            Dim myAnnotation = FormsPlot1.Plot.AddAnnotation("© " & Now.Year.ToString & ChrW(160) & GLOB_APPNAME, ScottPlot.Alignment.LowerLeft)
            myAnnotation.MarginX = 0
            myAnnotation.MarginY = 0
            myAnnotation.BackgroundColor = System.Drawing.Color.Transparent
            myAnnotation.Font.Size = 9
            myAnnotation.Font.Color = System.Drawing.Color.White
            myAnnotation.Border = False


            FormsPlot1.Plot.YAxis.Label("Performance [" & BTNUMBERFORMAT.CurrencySymbol & "]")
            FormsPlot1.Plot.XAxis.DateTimeFormat(True)

            ' A span over two days shows dates only. Otherwise times are shown too: 10:00 on day 1
            ' to 09:00 on day 3 is about 1.96 days, so times appear. An empty AO_date throws here,
            ' and the Catch leaves a cleared plot.
            If (System.DateTime.FromOADate(AO_date.Last) - System.DateTime.FromOADate(AO_date.First)).TotalDays > 2 Then
                FormsPlot1.Plot.XAxis.TickLabelFormat("dd/MM/yy", True)
            Else
                FormsPlot1.Plot.XAxis.TickLabelFormat("dd/MM/yy HH:mm", True)
            End If

            FormsPlot1.Refresh()

            Dim mioscatter As ScottPlot.Plottable.ScatterPlot = Me.FormsPlot1.Plot.AddScatter(AO_date, datiperformance, Color.LightGreen, lineWidth:=2, markerSize:=0, ScottPlot.MarkerShape.none, ScottPlot.LineStyle.Solid, label:=nomeserie)
            mioscatter.OnNaN = Plottable.ScatterPlot.NanBehavior.Gap
            mioscatter.IsVisible = True

            ' The legend goes in the upper right on a transparent background with white 14-point
            ' text.
            Dim myLegend As Renderable.Legend = Me.FormsPlot1.Plot.Legend(True, ScottPlot.Alignment.UpperRight)
            myLegend.FillColor = Color.Transparent
            myLegend.Font.Color = Color.White
            myLegend.Font.Size = 14
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same layout as DisegnaOrdini, with two series sharing AO_date: the balance in light green
    ''' and the exposure in yellow. The X labels are always dates only.
    ''' </summary>
    Public Sub DisegnaSaldo(ByVal AO_date() As Double, ByVal datisaldo() As Double, ByVal datiesposizione() As Double)
        Try
            Me.SelezioniToolStripMenuItem.Visible = False
            Me.LineeDiMisuraToolStripMenuItem.Visible = False
            Me.ZoomAutomaticoToolStripMenuItem.Visible = False

            FormsPlot1.Plot.Clear()
            Me.FormsPlot1.Plot.Style(ScottPlot.Style.Blue1)
            Dim myAnnotation = FormsPlot1.Plot.AddAnnotation("© " & Now.Year.ToString & ChrW(160) & GLOB_APPNAME, ScottPlot.Alignment.LowerLeft)
            myAnnotation.MarginX = 0
            myAnnotation.MarginY = 0
            myAnnotation.BackgroundColor = System.Drawing.Color.Transparent
            myAnnotation.Font.Size = 9
            myAnnotation.Font.Color = System.Drawing.Color.White
            myAnnotation.Border = False


            FormsPlot1.Plot.YAxis.Label(My.Resources.RisorseBT.Saldo & " [" & BTNUMBERFORMAT.CurrencySymbol & "]")
            FormsPlot1.Plot.XAxis.DateTimeFormat(True)
            FormsPlot1.Plot.XAxis.TickLabelFormat("dd/MM/yy", True)
            FormsPlot1.Refresh()

            Dim mioscatter As ScottPlot.Plottable.ScatterPlot = Me.FormsPlot1.Plot.AddScatter(AO_date, datisaldo, Color.LightGreen, lineWidth:=2, markerSize:=0, ScottPlot.MarkerShape.none, ScottPlot.LineStyle.Solid, label:=My.Resources.RisorseBT.Grafico_Saldo_Saldo_Tot)
            mioscatter.OnNaN = Plottable.ScatterPlot.NanBehavior.Gap

            Dim mioscatter2 As ScottPlot.Plottable.ScatterPlot = Me.FormsPlot1.Plot.AddScatter(AO_date, datiesposizione, Color.Yellow, lineWidth:=2, markerSize:=0, ScottPlot.MarkerShape.none, ScottPlot.LineStyle.Solid, label:=My.Resources.RisorseBT.Esposizione)
            mioscatter2.OnNaN = Plottable.ScatterPlot.NanBehavior.Gap

            mioscatter.IsVisible = True
            mioscatter2.IsVisible = True

            Dim myLegend As Renderable.Legend = Me.FormsPlot1.Plot.Legend(True, ScottPlot.Alignment.UpperRight)
            myLegend.FillColor = Color.Transparent
            myLegend.Font.Color = Color.White
            myLegend.Font.Size = 14
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling the close keeps the form and its plots alive, and the form is only hidden, so it
    ''' can be shown again with its state.
    ''' </summary>
    Private Sub frmChart_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Me.Hide()
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Flips the checked state and mirrors it into TopMost. The new value is written to the INI
    ''' file when the form closes.
    ''' </summary>
    Private Sub SempreInPrimoPianoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SempreInPrimoPianoToolStripMenuItem.Click
        Me.SempreInPrimoPianoToolStripMenuItem.Checked = Not Me.SempreInPrimoPianoToolStripMenuItem.Checked
        Me.TopMost = Me.SempreInPrimoPianoToolStripMenuItem.Checked

    End Sub

    ''' <summary>
    ''' Each mode handler unchecks the other six modes and checks its own, so exactly one mode is
    ''' active when CambiaTipoDato runs.
    ''' </summary>
    Private Sub UltimaQuotaScambiataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UltimaQuotaScambiataToolStripMenuItem.Click
        Me.MigliorPrezzoPuntaToolStripMenuItem.Checked = False
        Me.TotaleAbbinateToolStripMenuItem.Checked = False
        Me.UltimaQuotaScambiataToolStripMenuItem.Checked = True
        Me.MigliorPrezzoBancaToolStripMenuItem.Checked = False
        Me.PercentualePuntaBancaDelBook2ToolStripMenuItem.Checked = False
        Me.WOMToolStripMenuItem.Checked = False
        Me.SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Checked = False
        CambiaTipoDato()
    End Sub

    Private Sub MigliorPrezzoPuntaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MigliorPrezzoPuntaToolStripMenuItem.Click
        Me.MigliorPrezzoPuntaToolStripMenuItem.Checked = True
        Me.TotaleAbbinateToolStripMenuItem.Checked = False
        Me.UltimaQuotaScambiataToolStripMenuItem.Checked = False
        Me.MigliorPrezzoBancaToolStripMenuItem.Checked = False
        Me.PercentualePuntaBancaDelBook2ToolStripMenuItem.Checked = False
        Me.WOMToolStripMenuItem.Checked = False
        Me.SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Checked = False
        CambiaTipoDato()
    End Sub

    Private Sub MigliorPrezzoBancaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MigliorPrezzoBancaToolStripMenuItem.Click
        Me.MigliorPrezzoPuntaToolStripMenuItem.Checked = False
        Me.TotaleAbbinateToolStripMenuItem.Checked = False
        Me.UltimaQuotaScambiataToolStripMenuItem.Checked = False
        Me.MigliorPrezzoBancaToolStripMenuItem.Checked = True
        Me.PercentualePuntaBancaDelBook2ToolStripMenuItem.Checked = False
        Me.WOMToolStripMenuItem.Checked = False
        Me.SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Checked = False
        CambiaTipoDato()
    End Sub

    Private Sub WOMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WOMToolStripMenuItem.Click
        Me.MigliorPrezzoPuntaToolStripMenuItem.Checked = False
        Me.PercentualePuntaBancaDelBook2ToolStripMenuItem.Checked = False
        Me.UltimaQuotaScambiataToolStripMenuItem.Checked = False
        Me.MigliorPrezzoBancaToolStripMenuItem.Checked = False
        Me.WOMToolStripMenuItem.Checked = True
        Me.SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Checked = False
        Me.TotaleAbbinateToolStripMenuItem.Checked = False
        CambiaTipoDato()
    End Sub

    Private Sub PercentualePuntaBancaDelBook2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PercentualePuntaBancaDelBook2ToolStripMenuItem.Click
        Me.TotaleAbbinateToolStripMenuItem.Checked = False
        Me.MigliorPrezzoPuntaToolStripMenuItem.Checked = False
        Me.UltimaQuotaScambiataToolStripMenuItem.Checked = False
        Me.MigliorPrezzoBancaToolStripMenuItem.Checked = False
        Me.PercentualePuntaBancaDelBook2ToolStripMenuItem.Checked = True
        Me.WOMToolStripMenuItem.Checked = False
        Me.SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Checked = False
        CambiaTipoDato()
    End Sub

    Private Sub TotaleAbbinateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TotaleAbbinateToolStripMenuItem.Click
        Me.TotaleAbbinateToolStripMenuItem.Checked = True
        Me.MigliorPrezzoPuntaToolStripMenuItem.Checked = False
        Me.UltimaQuotaScambiataToolStripMenuItem.Checked = False
        Me.MigliorPrezzoBancaToolStripMenuItem.Checked = False
        Me.PercentualePuntaBancaDelBook2ToolStripMenuItem.Checked = False
        Me.WOMToolStripMenuItem.Checked = False
        Me.SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Checked = False
        CambiaTipoDato()
    End Sub

    ''' <summary>
    ''' A dashed vertical line at the current OADate marks the moment of suspension on the time
    ''' axis, and the title switches to the suspended colour.
    ''' </summary>
    Private Sub m_btmercato_DivieneSospeso(ByRef sender As Object, suona As Boolean) Handles m_btmercato.DivieneSospeso
        Me.FormsPlot1.Plot.Title(My.Resources.RisorseBT.MERCATO_SOSPESO, True, modOpzioni.BTOptions.Colori.COLOREMERCATOSOSPESO)
        Me.FormsPlot1.Plot.AddVerticalLine(Now.ToOADate, modOpzioni.BTOptions.Colori.COLOREMERCATOSOSPESO, 1, LineStyle.Dash)
    End Sub

    ''' <summary>
    ''' Restores the normal title. A marker line is added only when the market reopens from
    ''' suspension.
    ''' </summary>
    Private Sub m_btmercato_DivieneAperto(ByRef sender As Object, apertodasospeso As Boolean) Handles m_btmercato.DivieneAperto
        Me.FormsPlot1.Plot.Title(TitoloGrafico, True, System.Drawing.Color.White)
        If apertodasospeso Then FormsPlot1.Plot.AddVerticalLine(Now.ToOADate, modOpzioni.BTOptions.Colori.COLOREMERCATOSOSPESO, 1, LineStyle.Dash)

    End Sub

    ''' <summary>
    ''' Closing also disables the data-mode menu, so the mode can no longer change.
    ''' </summary>
    Private Sub m_btmercato_DivieneChiuso(ByRef mercato As clsBTMercato, dastatoprec As Boolean) Handles m_btmercato.DivieneChiuso
        Me.FormsPlot1.Plot.Title(My.Resources.RisorseBT.MERCATO_CHIUSO, True, modOpzioni.BTOptions.Colori.COLOREMERCATOCHIUSO)
        Me.DatoDaRappresentareToolStripMenuItem1.Enabled = False
        Me.FormsPlot1.Plot.AddVerticalLine(Now.ToOADate, modOpzioni.BTOptions.Colori.COLOREMERCATOCHIUSO, 1, LineStyle.Dash)
    End Sub

    ''' <summary>
    ''' The step handlers keep one entry checked and only change PassoAggTicks. The new step applies
    ''' from the next HistoryDataAdded, with no immediate redraw.
    ''' </summary>
    Private Sub Ogni1TickToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Ogni1TickToolStripMenuItem.Click
        Me.Ogni1TickToolStripMenuItem.Checked = True
        Me.Ogni2TicksToolStripMenuItem.Checked = False
        Me.Ogni3TicksToolStripMenuItem.Checked = False
        Me.Ogni4TicksToolStripMenuItem.Checked = False
        Me.Ogni5TicksToolStripMenuItem.Checked = False
        Me.Ogni10TicksToolStripMenuItem.Checked = False

        Me.PassoAggTicks = 1
    End Sub

    Private Sub Ogni10TicksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Ogni10TicksToolStripMenuItem.Click
        Me.Ogni1TickToolStripMenuItem.Checked = False
        Me.Ogni2TicksToolStripMenuItem.Checked = False
        Me.Ogni3TicksToolStripMenuItem.Checked = False
        Me.Ogni4TicksToolStripMenuItem.Checked = False
        Me.Ogni5TicksToolStripMenuItem.Checked = False
        Me.Ogni10TicksToolStripMenuItem.Checked = True

        Me.PassoAggTicks = 10
    End Sub

    Private Sub Ogni2TicksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Ogni2TicksToolStripMenuItem.Click
        Me.Ogni1TickToolStripMenuItem.Checked = False
        Me.Ogni2TicksToolStripMenuItem.Checked = True
        Me.Ogni3TicksToolStripMenuItem.Checked = False
        Me.Ogni4TicksToolStripMenuItem.Checked = False
        Me.Ogni5TicksToolStripMenuItem.Checked = False
        Me.Ogni10TicksToolStripMenuItem.Checked = False

        Me.PassoAggTicks = 2
    End Sub

    Private Sub Ogni3TicksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Ogni3TicksToolStripMenuItem.Click
        Me.Ogni1TickToolStripMenuItem.Checked = False
        Me.Ogni2TicksToolStripMenuItem.Checked = False
        Me.Ogni3TicksToolStripMenuItem.Checked = True
        Me.Ogni4TicksToolStripMenuItem.Checked = False
        Me.Ogni5TicksToolStripMenuItem.Checked = False
        Me.Ogni10TicksToolStripMenuItem.Checked = False

        Me.PassoAggTicks = 3
    End Sub

    Private Sub Ogni4TicksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Ogni4TicksToolStripMenuItem.Click
        Me.Ogni1TickToolStripMenuItem.Checked = False
        Me.Ogni2TicksToolStripMenuItem.Checked = False
        Me.Ogni3TicksToolStripMenuItem.Checked = False
        Me.Ogni4TicksToolStripMenuItem.Checked = True
        Me.Ogni5TicksToolStripMenuItem.Checked = False

        Me.Ogni10TicksToolStripMenuItem.Checked = False
        Me.PassoAggTicks = 4
    End Sub

    Private Sub Ogni5TicksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Ogni5TicksToolStripMenuItem.Click
        Me.Ogni1TickToolStripMenuItem.Checked = False
        Me.Ogni2TicksToolStripMenuItem.Checked = False
        Me.Ogni3TicksToolStripMenuItem.Checked = False
        Me.Ogni4TicksToolStripMenuItem.Checked = False
        Me.Ogni5TicksToolStripMenuItem.Checked = True
        Me.Ogni10TicksToolStripMenuItem.Checked = False

        Me.PassoAggTicks = 5
    End Sub

    ''' <summary>
    ''' Re-issues the legend with the new visibility in the corner chosen by tiposaldo, then
    ''' redraws.
    ''' </summary>
    Private Sub MostraLegendaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MostraLegendaToolStripMenuItem.Click
        Me.MostraLegendaToolStripMenuItem.Checked = Not Me.MostraLegendaToolStripMenuItem.Checked
        If Me.tiposaldo Then
            FormsPlot1.Plot.Legend(Me.MostraLegendaToolStripMenuItem.Checked, ScottPlot.Alignment.UpperRight)
        Else
            FormsPlot1.Plot.Legend(Me.MostraLegendaToolStripMenuItem.Checked, ScottPlot.Alignment.UpperLeft)
        End If

        Me.FormsPlot1.Update()
        Me.FormsPlot1.Refresh()
    End Sub

    ''' <summary>
    ''' A one-off fit of both axes to all visible data, independent of the zoom option.
    ''' </summary>
    Private Sub CentraGraficoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CentraGraficoToolStripMenuItem.Click
        Me.FormsPlot1.Plot.AxisAuto()

        Me.FormsPlot1.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the "1"/"0" value written by frmChart_Closed, with "0" as the default.
    ''' </summary>
    Private Sub frmChart_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.SempreInPrimoPianoToolStripMenuItem.Checked = leggiChiaveINI("TopMostForms", "Chart", "0")
        Me.TopMost = Me.SempreInPrimoPianoToolStripMenuItem.Checked
    End Sub

    ''' <summary>
    ''' Saves the always-on-top choice and tells the market that no chart needs updates any more.
    ''' </summary>
    Private Sub frmChart_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        scriviChiaveINI("TopMostForms", "Chart", IIf(Me.SempreInPrimoPianoToolStripMenuItem.Checked, "1", "0"))
        Me.m_btmercato.ChartActiveOnMkt = False
    End Sub

    ''' <summary>
    ''' Starts in the shared files folder and saves the current plot as an image at the chosen path.
    ''' </summary>
    Private Sub SalvaImmagineGraficoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SalvaImmagineGraficoToolStripMenuItem1.Click
        Me.SaveFileDialog1.InitialDirectory = GLOBAL_cartellafilescomuni
        Me.SaveFileDialog1.Filter = My.Resources.RisorseBT.File_PNG_Filter ' "Immagine PNG (*.png)|*.png"
        Me.SaveFileDialog1.DefaultExt = "png"
        If Me.SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Me.FormsPlot1.Plot.SaveFig(Me.SaveFileDialog1.FileName)
        End If


    End Sub

    Private Sub SpreadPuntaBancaDellaSelezioneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Click
        Me.TotaleAbbinateToolStripMenuItem.Checked = False
        Me.MigliorPrezzoPuntaToolStripMenuItem.Checked = False
        Me.UltimaQuotaScambiataToolStripMenuItem.Checked = False
        Me.MigliorPrezzoBancaToolStripMenuItem.Checked = False
        Me.PercentualePuntaBancaDelBook2ToolStripMenuItem.Checked = False
        Me.WOMToolStripMenuItem.Checked = False
        Me.SpreadPuntaBancaDellaSelezioneToolStripMenuItem.Checked = True
        CambiaTipoDato()

    End Sub

    ''' <summary>
    ''' Counts only while the market is not closed. For example, with a step of 4 it redraws on the
    ''' 4th and 8th event. If the step changes from 4 to 5 when the counter is at 7, the next redraw
    ''' comes at 10. A closed market switches the title and disables the mode menu.
    ''' </summary>
    Private Sub m_btmercato_HistoryDataAdded(ByRef sender As Object) Handles m_btmercato.HistoryDataAdded

        If Not m_btmercato.btMarketbook.status = MarketStatus.CLOSED Then
            ContatoreAggTicks += 1
            If ContatoreAggTicks Mod PassoAggTicks = 0 Then
                rappresentaGrafici()

            End If

        Else
            Me.FormsPlot1.Plot.Title(My.Resources.RisorseBT.MERCATO_CHIUSO, True, modOpzioni.BTOptions.Colori.COLOREMERCATOCHIUSO)
            Me.DatoDaRappresentareToolStripMenuItem1.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' While measurement lines are on, the crosshair moves to the mouse position in plot
    ''' coordinates, and each move triggers a refresh.
    ''' </summary>
    Private Sub FormsPlot1_MouseMove(sender As Object, e As MouseEventArgs) Handles FormsPlot1.MouseMove
        Try
            If Not chplot Is Nothing AndAlso Me.LineeDiMisuraToolStripMenuItem.Checked Then


                Dim mouseCoordinates As (x As Double, y As Double) = Me.FormsPlot1.GetMouseCoordinates()

                Me.chplot.X = mouseCoordinates.x
                Me.chplot.Y = mouseCoordinates.y
                Me.chplot.IsVisible = True

                ' redraw
                Me.FormsPlot1.Refresh()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only hides the crosshair. The change shows at the next render.
    ''' </summary>
    Private Sub FormsPlot1_MouseLeave(sender As Object, e As EventArgs) Handles FormsPlot1.MouseLeave
        chplot.IsVisible = False
    End Sub

    ''' <summary>
    ''' Runs the base load first, then gives the menu strip the custom renderer.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        MenuStrip1.Renderer = New clBTRender()
    End Sub


    ''' <summary>
    ''' Choosing no automatic zoom does not redraw, so the current axis limits stay.
    ''' </summary>
    Private Sub NessunoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NessunoToolStripMenuItem.Click
        Me.NessunoToolStripMenuItem.Checked = True
        Me.TuttiIDatiToolStripMenuItem.Checked = False
        Me.DatiRecentiToolStripMenuItem.Checked = False
    End Sub

    Private Sub TuttiIDatiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TuttiIDatiToolStripMenuItem.Click
        Me.NessunoToolStripMenuItem.Checked = False
        Me.TuttiIDatiToolStripMenuItem.Checked = True
        Me.DatiRecentiToolStripMenuItem.Checked = False

        Call Me.rappresentaGrafici()
    End Sub

    Private Sub DatiRecentiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DatiRecentiToolStripMenuItem.Click
        Me.NessunoToolStripMenuItem.Checked = False
        Me.TuttiIDatiToolStripMenuItem.Checked = False
        Me.DatiRecentiToolStripMenuItem.Checked = True

        Call Me.rappresentaGrafici()
    End Sub

    ''' <summary>
    ''' Re-reads the recent-sample count, closes the options dropdown and redraws so the DatiRecenti
    ''' window uses the new width.
    ''' </summary>
    Private Sub TS_QTARecenti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TS_QTARecenti.SelectedIndexChanged
        QTADATIREC = BTCint(TS_QTARecenti.SelectedItem)
        Me.OpzioniToolStripMenuItem.HideDropDown()
        Call Me.rappresentaGrafici()
    End Sub

    ''' <summary>
    ''' Toggles the crosshair immediately and refreshes. Mouse moves keep it visible only while this
    ''' item is checked.
    ''' </summary>
    Private Sub LineeDiMisuraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LineeDiMisuraToolStripMenuItem.Click
        Me.LineeDiMisuraToolStripMenuItem.Checked = Not Me.LineeDiMisuraToolStripMenuItem.Checked
        Me.chplot.IsVisible = Me.LineeDiMisuraToolStripMenuItem.Checked
        Me.FormsPlot1.Refresh()

    End Sub

    ''' <summary>
    ''' Checks only entries with a non-empty Tag, which are the runner entries added by
    ''' SetDatiMercato, then redraws.
    ''' </summary>
    Private Sub SelezionaTutteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelezionaTutteToolStripMenuItem.Click
        For Each item As ToolStripMenuItem In Me.SelezioniToolStripMenuItem.DropDownItems.OfType(Of ToolStripMenuItem)()
            If Not (item.Tag Is Nothing) Then
                If item.Tag.ToString <> "" Then
                    item.Checked = True
                End If
            End If
        Next item
        Me.rappresentaGrafici()
    End Sub

    ''' <summary>
    ''' Unchecks every runner entry, identified by its non-empty Tag, then redraws.
    ''' </summary>
    Private Sub DeselezionaTutteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeselezionaTutteToolStripMenuItem.Click
        For Each item As ToolStripMenuItem In Me.SelezioniToolStripMenuItem.DropDownItems.OfType(Of ToolStripMenuItem)()
            If Not (item.Tag Is Nothing) Then
                If item.Tag.ToString <> "" Then
                    item.Checked = False
                End If
            End If
        Next item
        Me.rappresentaGrafici()
    End Sub

    ''' <summary>
    ''' Toggles the percpunta line in the percentage view. rappresentaGrafici applies the new
    ''' visibility.
    ''' </summary>
    Private Sub PuntaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PuntaToolStripMenuItem.Click
        Me.PuntaToolStripMenuItem.Checked = Not Me.PuntaToolStripMenuItem.Checked
        Me.rappresentaGrafici()
    End Sub

    ''' <summary>
    ''' Toggles the percbanca line in the percentage view. rappresentaGrafici applies the new
    ''' visibility.
    ''' </summary>
    Private Sub BancaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BancaToolStripMenuItem.Click
        Me.BancaToolStripMenuItem.Checked = Not Me.BancaToolStripMenuItem.Checked
        Me.rappresentaGrafici()
    End Sub

    ''' <summary>
    ''' While following the mouse, runner entries are disabled, so only ForzaSingolaSelezione
    ''' changes which runner is shown.
    ''' </summary>
    Private Sub MouseSuLadderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MouseSuLadderToolStripMenuItem.Click
        Me.MouseSuLadderToolStripMenuItem.Checked = Not Me.MouseSuLadderToolStripMenuItem.Checked
        For Each item As ToolStripMenuItem In Me.SelezioniToolStripMenuItem.DropDownItems.OfType(Of ToolStripMenuItem)()
            If Not (item.Tag Is Nothing) Then
                If item.Tag.ToString <> "" Then
                    item.Enabled = Not Me.MouseSuLadderToolStripMenuItem.Checked
                End If
            End If
        Next item
    End Sub
End Class
