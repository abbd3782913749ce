' Builds the ladder user control. The constructor stores the result receiver, starts a 15-second
' chart timer and creates an HttpClient with a 5-second timeout. It creates the shared pens,
' brushes and fonts through InitializeGraphicsResources, and DisposeGraphicsResources releases
' them. It turns on double buffering for the grid and list controls and hooks the header panel's
' events. It applies the dark theme when enabled, sets up two ScottPlot charts with the second
' following the first's X axis, and restores chart settings from the options. The class fields
' that follow hold column indices and start-up marker values for the ladder state.
Imports System.Diagnostics.CodeAnalysis
Imports System.Drawing.Drawing2D
Imports System.Net.Http
Imports System.Reflection
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESASwagger.Model
Imports SyriRen.modOpzioni
Imports ScottPlot.Plottable

Partial Public Class bookladder
    Inherits System.Windows.Forms.UserControl


    Public Sub New(ByRef ricevitoreris As cl_ricevitoreRIS)
        MyBase.New
        'This call is required by the designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        m_RicevitoreRis = ricevitoreris
        ' 15000 ms gives a 15-second period, and the timer runs from construction on, before the
        ' control is shown.
        TimerGraficoBF.Interval = 15000
        TimerGraficoBF.Start()

        ' This must run before the small-screen loop below, which assigns m_fontpiccolo7 to the
        ' radio buttons; earlier, that font would still be Nothing.
        InitializeGraphicsResources()

        ' The timeout replaces HttpClient's 100-second default, so a stalled chart request fails
        ' after 5 seconds.
        myclientgrafico = New HttpClient
        myclientgrafico.Timeout = TimeSpan.FromSeconds(5)

        ' Builds a 16x16 colour swatch for the highlighter menu item from m_ColoreEvidenziatore,
        ' whose field initializer has already run here. The border is drawn at 0,0,15,15 because
        ' DrawRectangle covers width+1 pixels, so 15 keeps the outline inside the 16-pixel bitmap.
        ' The bitmap is not disposed because the menu item keeps using it.
        Dim bmp As New Bitmap(16, 16)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim br As New SolidBrush(m_ColoreEvidenziatore)
        g.FillRectangle(br, 0, 0, 16, 16)
        g.DrawRectangle(Pens.DarkGray, 0, 0, 15, 15)
        br.Dispose()
        g.Dispose()
        ColoreEvidenziatoreToolStripMenuItem.Image = bmp

        ' Detaches ScottPlot's built-in right-click handler from both charts, so its default
        ' context menu no longer opens.
        RemoveHandler FormsPlot1.RightClicked, AddressOf FormsPlot1.DefaultRightClickEvent
        RemoveHandler FormsPlot2.RightClicked, AddressOf FormsPlot2.DefaultRightClickEvent

        ' DoubleBuffered is a protected Control property, so it is reached by reflection with
        ' NonPublic; this cuts flicker when these controls repaint often.
        DirectCast(lvMatched, Control).GetType().GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(lvMatched, True, Nothing)
        DirectCast(PicGrid, Control).GetType().GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(PicGrid, True, Nothing)
        DirectCast(lvMyBets, Control).GetType().GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(lvMyBets, True, Nothing)
        DirectCast(SplitContainer1.Panel1, Control).GetType().GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(SplitContainer1.Panel1, True, Nothing)
        DirectCast(picIntestazione, Control).GetType().GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(picIntestazione, True, Nothing)
        DirectCast(picBook, Control).GetType().GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(picBook, True, Nothing)
        TabGrafico.Height = 250
        ' -1 is no row index and Nothing is no brush, so no blink is active at start.
        BLINKA_riga = -1
        BLINKA_brush = Nothing
        PicGrid.AllowDrop = True

        Me.BtnChartMaxMin.Image = My.Resources.RisorseBT._12_down

        'Riga header form galleggiante su desktop
        AddHandler SplitContainer1.Panel1.DoubleClick, AddressOf panel1_doubleclickStaccaLadder
        AddHandler SplitContainer1.Panel1.MouseMove, AddressOf panel1_mousemove
        AddHandler SplitContainer1.Panel1.DragDrop, AddressOf panel1_dragdrop
        AddHandler SplitContainer1.Panel1.DragEnter, AddressOf panel1_dragenter
        AddHandler SplitContainer1.Panel1.Paint, AddressOf panel1_paint

        'If Tema Scuro
        If GLOB_ISTEMASCURO Then
            ' Reading Me.Handle forces the window handle to be created here if it does not exist
            ' yet.
            UseImmersiveDarkMode(Me.Handle, True)

            ApplicaSchemaColori(Me, Me.Controls)
        End If

        Me.TSB_ApriFrmMkt.Image = My.Resources.RisorseBT._16_window
        Me.TSL_InPlay.Image = My.Resources.RisorseBT._16_notinplay
        Me.TSB_Up.Image = My.Resources.RisorseBT._12_up
        Me.TSB_Down.Image = My.Resources.RisorseBT._12_down
        Me.TSB_Elimina.Image = My.Resources.RisorseBT._12_closebutton
        Me.TSB_ScommMulti.Image = My.Resources.RisorseBT._16_scomm_multi
        Me.TSB_Dutching.Image = My.Resources.RisorseBT._16_Dutching

        Me.GraficoACandeleSelTSMI.Image = My.Resources.RisorseBT._16_candlestick
        Me.DettagliCavalloTSMI.Image = modSports.getImageBySportId("7")


        With modOpzioni.BTOptions.Colori
            Me.BtnAvToBack.BackColor = .COLORESFONDOPUNTA
            Me.BtnAvToLay.BackColor = .COLORESFONDOBANCA
            Me.BtnPuntaATLm1.BackColor = .COLORESFONDOPUNTA
            Me.BtnBancaATBp1.BackColor = .COLORESFONDOBANCA

            ' Each foreground is computed from the back colour set just above, so the back colour
            ' assignments must come first.
            Me.BtnAvToBack.ForeColor = IdealTextColor(Me.BtnAvToBack.BackColor)
            Me.BtnAvToLay.ForeColor = IdealTextColor(Me.BtnAvToLay.BackColor)
            Me.BtnPuntaATLm1.ForeColor = IdealTextColor(Me.BtnPuntaATLm1.BackColor)
            Me.BtnBancaATBp1.ForeColor = IdealTextColor(Me.BtnBancaATBp1.BackColor)

        End With

        'En evitare riferimento ad icona
        If GLOB_ISTEMASCURO Then 'scura
            ' Only these five buttons have their designer images inverted for the dark theme.
            Me.BtnCashoutAv.Image = InvertImageColors(Me.BtnCashoutAv.Image)

            Me.BtnUP.Image = InvertImageColors(Me.BtnUP.Image)
            Me.BtnDOWN.Image = InvertImageColors(Me.BtnDOWN.Image)
            Me.BtnDOWN_To1.Image = InvertImageColors(Me.BtnDOWN_To1.Image)
            Me.BtnUPTo1000.Image = InvertImageColors(Me.BtnUPTo1000.Image)

        End If

        ' Only the primary screen's width is tested: below 1550 pixels, for example at 1366, the
        ' stake radio buttons switch to the 7-point small font.
        If Screen.PrimaryScreen.Bounds.Width < 1550 Then
            For Each rd In PanelStake.Controls.OfType(Of RadioButton)
                rd.Font = m_fontpiccolo7
            Next
        End If

        ToolTip1.SetToolTip(rbNET, "NET")
        With FormsPlot1
            .Plot.Style(ScottPlot.Style.Blue1)


            ' Fixed axis sizes give FormsPlot1 a known layout, which FormsPlot2 copies below so
            ' the two X axes line up.
            .Plot.Layout(5, 5, 5, 5, 2)
            .Plot.TopAxis.Layout(0, 7, 7)
            .Plot.BottomAxis.Layout(0, 20, 20)
            .Plot.RightAxis.Layout(0, 5, 5)
            .Plot.LeftAxis.Layout(0, 30, 30)

            ' X values are read as OLE dates and labelled in 24-hour HH:mm:ss form.
            .Plot.XAxis.DateTimeFormat(True)
            .Plot.XAxis.TickLabelFormat("HH:mm:ss", True)
            .Update()
            .Refresh()
        End With

        With FormsPlot2
            .Plot.Style(ScottPlot.Style.Blue1)

            ' The lower chart hides its own X ticks because its X range comes from FormsPlot1.
            .Plot.XAxis.Ticks(False)


            .Plot.TopAxis.Layout(0, 7, 7)
            .Plot.BottomAxis.Layout(0, 7, 7)
            .Plot.RightAxis.Layout(0, 5, 5)
            .Plot.LeftAxis.Layout(0, 30, 30)
            ' Only the lower Y limit is fixed at 0; the upper limit is left open.
            .Plot.SetAxisLimits(yMin:=0)

            ' MatchAxis and MatchLayout copy FormsPlot1's horizontal range and layout, but not the
            ' vertical ones, at this point.
            .Plot.MatchAxis(FormsPlot1.Plot, True, False)
            .Plot.MatchLayout(FormsPlot1.Plot, True, False)
            .Configuration.Pan = False
            .Update()
            .Refresh()

        End With


        Me.TabGrafico.SelectedIndex = modOpzioni.BTOptions.Ladder.preselTab
        ' The volume panel is collapsed when the RealTimeChartVolumes option is False.
        Me.SplitContainerRTChart.Panel2Collapsed = Not modOpzioni.BTOptions.Ladder.RealTimeChartVolumes
        SCPLOT_SECONDICHART = modOpzioni.BTOptions.Ladder.RealTimeChartSeconds

        ' A menu item is checked only when the stored seconds value equals its own value. A value
        ' outside 30, 60, 120, 300 and 600, such as 90, leaves all five items unchecked.
        Me.TSMI_30.Checked = SCPLOT_SECONDICHART = 30
        Me.TSMI_60.Checked = SCPLOT_SECONDICHART = 60
        Me.TSMI_120.Checked = SCPLOT_SECONDICHART = 120
        Me.TSMI_300.Checked = SCPLOT_SECONDICHART = 300
        Me.TSMI_600.Checked = SCPLOT_SECONDICHART = 600

        ' Runs after ApplicaSchemaColori, so the theme's generic background is the back colour
        ' that stays on the control.
        Me.BackColor = temaSelezionato.genericBG


    End Sub

    ''' <summary>
    ''' Starts dutching through BL_BTmercato, passing the form that hosts this control along with
    ''' the fixed arguments shown. Any exception is caught, so a failure does not escape the toolbar
    ''' click.
    ''' </summary>
    Private Sub TSB_Dutching_Click(sender As Object, e As EventArgs) Handles TSB_Dutching.Click
        Try
            Me.BL_BTmercato.Dutching(MyBase.ParentForm, True, "", 0D)
        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    '************************************************

    Private Sub InitializeGraphicsResources()
        ' Pens and brushes copy the option colours at the moment they are created, so a later
        ' change to the colour options does not show until these objects are made again.
        ' m_graphicresinit becomes True only if every object in the block was created.
        Try
            m_brushcolcashouttemascuro = New SolidBrush(Color.FromArgb(225, 225, 225))
            m_brushpredictorsfondo = New SolidBrush(modOpzioni.BTOptions.Colori.COLOREPREDICTORSFONDO)
            m_brushpredictortesto = New SolidBrush(modOpzioni.BTOptions.Colori.COLOREPREDICTORTESTO)
            m_brushsfondofasciatradata = New SolidBrush(Color.FromArgb(232, 232, 232))

            m_pennalineawinner = New Pen(modOpzioni.BTOptions.Colori.COLORESELEZFAVORITA, 2)
            m_pennaLineeCrescente = New Pen(modOpzioni.BTOptions.Colori.COLOREGRAFICOQUOTACRESCENTE, 2)
            m_pennaLineeDecrescente = New Pen(modOpzioni.BTOptions.Colori.COLOREGRAFICOQUOTADECRESCENTE, 2)
            m_pennaLineeCostante = New Pen(modOpzioni.BTOptions.Colori.COLOREGRAFICOQUOTACOSTANTE, 1)

            m_pennaCandeleCostante_sp5 = New Pen(modOpzioni.BTOptions.Colori.COLOREGRAFICOQUOTACOSTANTE, 5)
            m_pennaCandeleDecrescente_sp5 = New Pen(modOpzioni.BTOptions.Colori.COLOREGRAFICOQUOTADECRESCENTE, 5)
            m_pennaCandeleCrescente_sp5 = New Pen(modOpzioni.BTOptions.Colori.COLOREGRAFICOQUOTACRESCENTE, 5)

            m_penback = New Pen(modOpzioni.BTOptions.Colori.COLORECELLAMIGLIOREBANCA)
            m_penlay = New Pen(modOpzioni.BTOptions.Colori.COLORECELLAMIGLIOREPUNTA)
            m_penna_colorimiglquoteinplay = New Pen(modOpzioni.BTOptions.Colori.COLOREMIGLIORIQUOTEINPLAY, 2)

            m_pennalinealoser = New Pen(Color.LightGray, 1)
            m_penna_bordo_sp1 = Pens.Black
            m_penna_bordo_sp2 = New Pen(Color.Black, 2)

            m_pennaTratteggioGrSX = New Pen(Brushes.DarkGray) With {.DashStyle = DashStyle.Dot}
            ' The dark theme uses a WhiteSmoke pen with LightCoral text for repetitions; otherwise
            ' DarkRed is used for both.
            If GLOB_ISTEMASCURO Then
                pennaRipetizioni = New Pen(Brushes.WhiteSmoke)
                brushscrittaripetizioni = Brushes.LightCoral
            Else
                pennaRipetizioni = New Pen(Brushes.DarkRed)
                brushscrittaripetizioni = Brushes.DarkRed
            End If
            pennaRipetizioni.DashStyle = DashStyle.Dash
            pennaRipetizioni.Width = 2

            m_pennablusp2 = New Pen(Brushes.Blue, 2)
            m_pennabiancasp2 = New Pen(Brushes.White, 2)
            m_pennayellowgreensp3 = New Pen(Brushes.YellowGreen, 3)
            m_pennadarkgreysp1 = New Pen(Color.DarkGray, 1)
            m_pennaDarkOrangesp2 = New Pen(Brushes.DarkOrange, 2)
            m_pennaYellowsp3 = New Pen(Color.Yellow, 3)

            ' The timer pen is pink only in simulation mode when simulation details are not turned
            ' off, and DodgerBlue in every other case.
            m_pennatimers = New Pen(If(ModoSIMULAZIONE And Not NoSimulationDetails, Brushes.Pink, Brushes.DodgerBlue))
            m_pennatimers.Width = 3

            ' If a font family such as Small Fonts is not installed, GDI+ falls back to a default
            ' family instead of failing.
            m_font7Bold = New Font("Segoe UI", 7, FontStyle.Bold, GraphicsUnit.Point)
            m_fontpiccolo7 = New Font("Small Fonts", 7, FontStyle.Regular, GraphicsUnit.Point)
            m_fontpiccolo7bold = New Font("Small Fonts", 7, FontStyle.Bold, GraphicsUnit.Point)
            m_fontpiccolo6 = New Font("Small Fonts", 6, FontStyle.Regular, GraphicsUnit.Point)
            m_font9 = New Font("Segoe UI", 9, FontStyle.Regular, GraphicsUnit.Point)
            m_font8 = New Font("Segoe UI", 8, FontStyle.Regular, GraphicsUnit.Point)
            m_font7 = New Font("Segoe UI", 7, FontStyle.Regular, GraphicsUnit.Point)
            m_font9bold = New Font("Segoe UI", 9, FontStyle.Bold, GraphicsUnit.Point)
            m_font8Bold = New Font("Segoe UI", 8, FontStyle.Bold, GraphicsUnit.Point)

            m_graphicresinit = True

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try

    End Sub
    ''' <summary>
    ''' Each field is checked for Nothing because InitializeGraphicsResources can stop partway and
    ''' leave later fields unset.
    ''' </summary>
    Private Sub DisposeGraphicsResources()
        Try
            If m_pennaLineeCrescente IsNot Nothing Then m_pennaLineeCrescente.Dispose()
            If m_pennaLineeDecrescente IsNot Nothing Then m_pennaLineeDecrescente.Dispose()
            If m_pennaLineeCostante IsNot Nothing Then m_pennaLineeCostante.Dispose()
            If m_pennalinealoser IsNot Nothing Then m_pennalinealoser.Dispose()
            If m_pennalineawinner IsNot Nothing Then m_pennalineawinner.Dispose()
            If m_pennaCandeleCostante_sp5 IsNot Nothing Then m_pennaCandeleCostante_sp5.Dispose()
            If m_pennaCandeleCrescente_sp5 IsNot Nothing Then m_pennaCandeleCrescente_sp5.Dispose()
            If m_pennaCandeleDecrescente_sp5 IsNot Nothing Then m_pennaCandeleDecrescente_sp5.Dispose()
            If m_penna_bordo_sp2 IsNot Nothing Then m_penna_bordo_sp2.Dispose()
            ' m_penna_bordo_sp1 refers to the shared stock Pens.Black, which must not be disposed,
            ' so only the reference is cleared.
            If m_penna_bordo_sp1 IsNot Nothing Then m_penna_bordo_sp1 = Nothing
            If m_penback IsNot Nothing Then m_penback.Dispose()
            If m_penlay IsNot Nothing Then m_penlay.Dispose()
            If m_pennaTratteggioGrSX IsNot Nothing Then m_pennaTratteggioGrSX.Dispose()
            If m_pennablusp2 IsNot Nothing Then m_pennablusp2.Dispose()
            If m_pennabiancasp2 IsNot Nothing Then m_pennabiancasp2.Dispose()
            If m_pennayellowgreensp3 IsNot Nothing Then m_pennayellowgreensp3.Dispose()
            If m_pennadarkgreysp1 IsNot Nothing Then m_pennadarkgreysp1.Dispose()
            If m_pennaDarkOrangesp2 IsNot Nothing Then m_pennaDarkOrangesp2.Dispose()
            If m_pennaYellowsp3 IsNot Nothing Then m_pennaYellowsp3.Dispose()
            If m_pennatimers IsNot Nothing Then m_pennatimers.Dispose()
            If pennaRipetizioni IsNot Nothing Then pennaRipetizioni.Dispose()

            If m_penna_colorimiglquoteinplay IsNot Nothing Then m_penna_colorimiglquoteinplay.Dispose()

            If m_brushcolcashouttemascuro IsNot Nothing Then m_brushcolcashouttemascuro.Dispose()
            If m_brushpredictorsfondo IsNot Nothing Then m_brushpredictorsfondo.Dispose()
            If m_brushpredictortesto IsNot Nothing Then m_brushpredictortesto.Dispose()
            If m_brushsfondofasciatradata IsNot Nothing Then m_brushsfondofasciatradata.Dispose()

            If m_font7Bold IsNot Nothing Then m_font7Bold.Dispose()
            If m_fontpiccolo7 IsNot Nothing Then m_fontpiccolo7.Dispose()
            If m_fontpiccolo7bold IsNot Nothing Then m_fontpiccolo7bold.Dispose()
            If m_fontpiccolo6 IsNot Nothing Then m_fontpiccolo6.Dispose()
            If m_font9 IsNot Nothing Then m_font9.Dispose()
            If m_font8 IsNot Nothing Then m_font8.Dispose()
            If m_font7 IsNot Nothing Then m_font7.Dispose()
            If m_font9bold IsNot Nothing Then m_font9bold.Dispose()
            If m_font8Bold IsNot Nothing Then m_font8Bold.Dispose()

        Catch ex As Exception
            Dim mb As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub


    ''' <summary>
    ''' Ladder cell size in pixels. NUMEROCOLONNE holds the grid's column count.
    ''' </summary>
    Private ALTEZZACELLA As Integer = 16

    Private LARGHEZZACELLA As Integer = 36

    Private NUMEROCOLONNE As Integer = 7

    ''' <summary>
    ''' Indices 0 to 6 are each given to exactly one of the seven columns from COLONNASCOMMESSELAY
    ''' to COLONNAVOLUMI, so moving a column means swapping values with another constant, not
    ''' creating duplicates.
    ''' </summary>
    Private COLONNASCOMMESSELAY As Integer = 0
    Private COLONNAPREZZO As Integer = 2
    Private COLONNAAVTOLAY As Integer = 3

    Private COLONNAAVTOBACK As Integer = 1
    Private COLONNASCOMMESSEBACK As Integer = 4
    Private COLONNACASHOUT As Integer = 5
    Private COLONNAVOLUMI As Integer = 6
    Private COLONNAPIQ As Integer = 7


    ''' <summary>
    ''' Column indices for the bets list, running from 2 to 6.
    ''' </summary>
    Private COLONNAMYBETSPRICE As Integer = 2
    Private COLONNAMYBETSREMAINING As Integer = 3
    Private COLONNAMYBETSMATCHED As Integer = 4
    Private COLONNAMYBETSSTATUS As Integer = 5
    Private COLONNAMYBETSCANCELLA As Integer = 6


    ''' <summary>
    ''' -1 lies below any real price, so it never equals a stored price.
    ''' </summary>
    Private m_bestpricetobackprec As Decimal = -1
    Private m_bestpricetolayprec As Decimal = -1

    ''' <summary>
    ''' -1 is outside any zero-based row index and means no row is stored.
    ''' </summary>
    Private m_BATB_row As Long = -1
    Private m_BATL_row As Long = -1

    ''' <summary>
    ''' An upper bound of 349 gives 350 flags per array, with valid indices 0 to 349.
    ''' </summary>
    Private m_evidenziaCOLONNAAVTOLAY(349) As Boolean
    Private m_evidenziaCOLONNAAVTOBACK(349) As Boolean

    ''' <summary>
    ''' Each of these starts at -1, outside the range of any zero-based index.
    ''' </summary>
    Private m_AS_SlotOccupatoMouse As Integer = -1
    Private m_AS_IndicePredefMouse As Integer = -1
    Private m_AS_IBTRMouse As Integer = -1
    Private m_AS_SlotVuotoMouse As Integer = -1

    Private m_checkedpreNET As Integer = 0


    Private m_ColoreEvidenziatore As Color = Color.Yellow
    Private m_forzaricalcoloColcashout As Boolean = False
    ''' <summary>
    ''' A Dim at class level is Private. The constructor replaces 120 with the saved option value.
    ''' </summary>
    Dim SCPLOT_SECONDICHART As Integer = 120
    ''' <summary>
    ''' -1000000 and -1 are start markers: any real value compared with them differs unless it
    ''' equals that exact number.
    ''' </summary>
    Private WOMrappresentato As Decimal = -1000000
    Private CASHOUTrappresentato As Decimal = -1000000
    Private totalMatchedRappresentato As Decimal = -1


#Region "......myBets row height menu"
    ''' <summary>
    ''' -1 means no row of the bets list is marked at start.
    ''' </summary>
    Dim m_lvmybets_evid_row As Integer = -1
#End Region
End Class
