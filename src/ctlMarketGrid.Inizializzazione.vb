' Sets up the market grid control and binds a market to it. The constructor builds the fonts and
' pens, swaps in a custom toolbar progress bar, loads icons and applies the dark scheme when it is
' active. setMarket stores the market, sizes the per-runner blink arrays, sets the in-play icon
' and the button states, then rebuilds the grid. Every display setter (hideLosers, MostraOrdini,
' ColPuntaBanca and, through ColPuntaBanca, modoTabellone) ends by calling PreparaGridBook and
' then CompilaGridBook. The mouse handlers track the hovered row and column and repaint the grid
' only when they change.
Imports Betfair.ESAClient.Protocol
Imports SyriRen.modStrategie

Partial Public Class ctlMarketGrid
    Inherits System.Windows.Forms.UserControl

    Private m_lastBtnCashOutAmount As Decimal = -10000000
    ''' <summary>
    ''' These start at -1, the same value grid_MouseLeave puts into m_grid_mouser and m_grid_mousec.
    ''' </summary>
    Private m_AS_SlotOccupatoMouse As Integer = -1
    Private m_AS_SlotVuotoMouse As Integer = -1
    Private m_AS_IBTRMouse As Integer = -1

    ''' <summary>
    ''' These are grid column indices. They are plain fields, not constants, so they can be
    ''' reassigned at run time.
    ''' </summary>
    Private COLONNA_TIMER As Integer = 5
    Private COLONNA_PRIMABANCA As Integer = 6
    Private COLONNA_CASHOUT As Integer = 9
    Private COLONNA_PRIMAORDINI As Integer = 10
    Private COLONNA_ETC As Integer = 15
    Private COLONNA_STRAT As Integer = 16

    Private thisLock As Object = New Object()

#Region "Eventi della classe base"
    ''' <summary>
    ''' The custom renderers are set after the base load, once the toolbars exist.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ToolStrip1.Renderer = New clBTRender()
        ToolStrip2.Renderer = New clBTRender()
    End Sub
#End Region

#Region "Eventi SET/GET dei campi"
    Public Property hideLosers As Boolean
        Get
            Return m_hidelosers
        End Get
        Set(value As Boolean)
            ' The flag is stored before the rebuild so that PreparaGridBook and CompilaGridBook
            ' see the new value.
            m_hidelosers = value
            Me.PreparaGridBook()
            Me.CompilaGridBook()
        End Set
    End Property


    Public Property modoTabellone As Boolean
        Get
            Return m_modotabellone
        End Get
        Set(value As Boolean)
            ' In board mode the Up/Down buttons are shown and the match/propose labels and their
            ' separators are hidden. Outside board mode it is the other way round.
            m_modotabellone = value


            TSB_Up.Visible = m_modotabellone
            TSB_Down.Visible = m_modotabellone

            TSL_Abbina.Visible = Not (m_modotabellone)
            TSL_Proponi.Visible = Not (m_modotabellone)
            TSSEP_Proponi_Abb.Visible = Not (m_modotabellone)
            TSSEP_Proponi_Abb2.Visible = Not (m_modotabellone)

            ' Setting ColPuntaBanca rebuilds the grid even when the value is unchanged. For
            ' example, passing True sets the column to 1 and triggers one full rebuild.
            If m_modotabellone Then
                ColPuntaBanca = 1
            Else
                ColPuntaBanca = 3
            End If

        End Set
    End Property
    ''' <summary>
    ''' Resetting to -1 means no cell counts as hovered, and Invalidate repaints the grid without
    ''' the hover.
    ''' </summary>
    Private Sub grid_MouseLeave(sender As Object, e As EventArgs) Handles grid.MouseLeave
        m_grid_mousec = -1
        m_grid_mouser = -1
        grid.Invalidate()
    End Sub

    Public ReadOnly Property idMercato As String
        Get
            ' Falls back to 0 when setMarket has not yet supplied a market.
            If m_mercato_book IsNot Nothing Then
                Return m_mercato_book.idMercato
            Else
                Return 0
            End If
        End Get
    End Property
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

        myToolstripPB = New BTToolStripProgressBar
        ' The designer's progress bar is replaced at the same index, so the toolbar keeps its item
        ' order.
        Dim idx As Integer = Me.ToolStrip2.Items.IndexOf(TSPB_Race)
        Me.ToolStrip2.Items.RemoveAt(idx)
        Me.ToolStrip2.Items.Insert(idx, myToolstripPB)
        ' This must run before the font and pen fields are used further down the constructor, for
        ' example m_font9Bold for the race status label.
        initializeGraphicResources()

        XdaDX_ScNA = 73
        XdaDX_ScPA = 57
        XdaDX_ScTA = 41

        modMain.GridEnableDoubleBuffered(grid)

        Me.TS_BTN_Cashout.ToolTipText = My.Resources.RisorseBT.Cash_out_totale
        Me.TSL_RaceStatus.Font = m_font9Bold

        TSB_Up.Image = My.Resources.RisorseBT._12_up
        TSB_Down.Image = My.Resources.RisorseBT._12_down
        TSL_InPlay.Image = My.Resources.RisorseBT._16_notinplay
        TSB_ApriFrmMkt.Image = My.Resources.RisorseBT._16_window
        TSB_CancellaSc.Image = My.Resources.RisorseBT._16_cancel
        TSB_CancellaSc.ToolTipText = My.Resources.RisorseBT.Cancella_scommesse_in_attesa
        TSB_Dutching.Image = My.Resources.RisorseBT._16_Dutching
        TSB_ScommMulti.Image = My.Resources.RisorseBT._16_scomm_multi
        TSL_Abbina.Checked = BTOptions.TradingGrid.AbbinaInApertura
        TSL_Proponi.Checked = Not BTOptions.TradingGrid.AbbinaInApertura

        ' The highlight pen follows the match-on-open option: blue when TSL_Abbina is checked,
        ' white otherwise. This replaces the blue default set in initializeGraphicResources.
        If TSL_Abbina.Checked Then
            m_pennaevid = m_pennaBlueSp2
        Else
            m_pennaevid = m_pennaWhiteSp2
        End If

        If modMain.GLOB_ISTEMASCURO Then

            modDark.UseImmersiveDarkMode(Me.Handle, True)

            modOpzioni.ApplicaSchemaColori(Me, Me.Controls)

        End If

    End Sub


#Region "Modalita grafica (Mostra ordini)"
    Private m_mostraordini As Boolean = True
    Public Property MostraOrdini As Boolean
        Get
            Return m_mostraordini
        End Get
        Set(value As Boolean)
            m_mostraordini = value
            Me.PreparaGridBook()
            Me.CompilaGridBook()
        End Set
    End Property
#End Region

#Region "Impostazione colonne puntabanca/invert"
    ''' <summary>
    ''' The default of 3 is the same value modoTabellone assigns when board mode is off.
    ''' </summary>
    Dim m_NRO_Col_PuntaBanca As Integer = 3

    Public Property ColPuntaBanca As Integer
        Get
            Return m_NRO_Col_PuntaBanca
        End Get
        Set(value As Integer)
            m_NRO_Col_PuntaBanca = value
            Me.PreparaGridBook()
            Me.CompilaGridBook()
        End Set
    End Property

#End Region

#End Region

#Region "Eventi di Grid"

#Region "MouseMove(Events)"
    Private Sub grid_MouseMove(sender As Object, e As MouseEventArgs) Handles grid.MouseMove
        Try
            ' HitTest returns -1 for the row or column when the pointer is outside the cells.
            ' Those values are stored like any other.
            Dim hitinfo As DataGridView.HitTestInfo = sender.HitTest(e.X, e.Y)
            Dim HaMovimento As Boolean = False
            If m_grid_mouser <> hitinfo.RowIndex Then
                m_grid_mouser = hitinfo.RowIndex
                HaMovimento = True
            End If
            If m_grid_mousec <> hitinfo.ColumnIndex Then
                m_grid_mousec = hitinfo.ColumnIndex
                HaMovimento = True
            End If
            ' The grid repaints only when the cell changes. Moving from row 2, column 6 to row 2,
            ' column 7 repaints once, while moving inside one cell does not repaint.
            If HaMovimento Then
                grid.Invalidate()
            End If

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
        End Try
    End Sub
#End Region

    Private Sub grid_SelectionChanged(sender As Object, e As EventArgs) Handles grid.SelectionChanged
        ' The selection is cleared on every change, so no cell stays selected.
        grid.ClearSelection()
    End Sub

#End Region

#Region "Eventi DataBind==>OK"
    Public Sub setMarket(ByRef mkt As clsBTMercato)
        Try
            m_mercato_book = mkt
            ' In VB, ReDim takes an upper bound, so each array gets Count + 1 elements. With 10
            ' runners, indices run from 0 to 10.
            ReDim m_BlinkaGriglia(mkt.btMarketcatalogue.runners.Count)
            ReDim m_BlinkaGrigliaBrush(mkt.btMarketcatalogue.runners.Count)

            ReDim m_BlinkaGrigliaLATO(mkt.btMarketcatalogue.runners.Count)

            ' Markets that allow in-play get the not-yet-in-play icon, and the others get the
            ' will-not-go-in-play icon.
            If m_mercato_book.btMarketcatalogue.description.turnInPlayEnabled = True Then
                Me.TSL_InPlay.Image = My.Resources.RisorseBT._16_notinplay
                Me.TSL_InPlay.ToolTipText = My.Resources.RisorseBT.NON_IN_GIOCO
            Else
                Me.TSL_InPlay.Image = My.Resources.RisorseBT._16_notgoinginplay
                Me.TSL_InPlay.ToolTipText = My.Resources.RisorseBT.Non_Sarà_in_gioco
            End If

            If m_mercato_book.MKT_ingioco Then
                Me.TSL_InPlay.Image = My.Resources.RisorseBT._16_inplay
                Me.TSL_InPlay.ToolTipText = My.Resources.RisorseBT.IN_GIOCO
            End If

            ' Dutching and multiple bets are enabled only while the market status is OPEN.
            TSB_Dutching.Enabled = (m_mercato_book.btMarketbook.status = Betfair.ESAClient.Protocol.MarketStatus.OPEN)
            Me.TSB_ScommMulti.Enabled = (m_mercato_book.btMarketbook.status = Betfair.ESAClient.Protocol.MarketStatus.OPEN)
            Me.PreparaGridBook()
            Me.CompilaGridBook()

            ' The progress bar is hidden after the grid has been rebuilt for the new market.
            Me.myToolstripPB.Visible = False

        Catch ex As Exception
            Dim metodo As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(p) String.Format("{0} {1}", p.ParameterType, p.Name)).ToArray()))
            ' Errors are logged together with the method found above, and the call returns without
            ' rethrowing.
            LogError(ex, metodo)
        End Try
    End Sub

    Private Sub DisposeGraphicsResources()
        ' Each resource is disposed only if it exists, so this is harmless when initialization
        ' never ran.
        If m_pennaevid IsNot Nothing Then
            m_pennaevid.Dispose()
        End If
        If m_pennaBlueSp2 IsNot Nothing Then
            m_pennaBlueSp2.Dispose()
        End If
        If m_pennaWhiteSp2 IsNot Nothing Then
            m_pennaWhiteSp2.Dispose()
        End If
        If m_font9Bold IsNot Nothing Then
            m_font9Bold.Dispose()
        End If
        If m_font8Bold IsNot Nothing Then
            m_font8Bold.Dispose()
        End If
        If m_font9 IsNot Nothing Then
            m_font9.Dispose()
        End If
        If m_font7bold IsNot Nothing Then
            m_font7bold.Dispose()
        End If
    End Sub

    Private Sub initializeGraphicResources()
        ' Fonts are set in points, so the size does not depend on screen DPI.
        m_font8Bold = New Font("Segoe UI", 8, FontStyle.Bold, GraphicsUnit.Point)
        m_font9Bold = New Font("Segoe UI", 9, FontStyle.Bold, GraphicsUnit.Point)
        m_font9 = New Font("Segoe UI", 9, FontStyle.Regular, GraphicsUnit.Point)
        m_pennaBlueSp2 = New Pen(Brushes.Blue) With {.Width = 2}
        ' The blue pen is the initial highlight, and the constructor may switch it to white
        ' afterwards.
        m_pennaevid = m_pennaBlueSp2
        m_pennaWhiteSp2 = New Pen(Brushes.White) With {.Width = 2}
        m_font7bold = New Font("Segoe UI", 7, FontStyle.Bold, GraphicsUnit.Point)
    End Sub

#End Region

End Class
