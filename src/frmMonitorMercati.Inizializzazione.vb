' Sets up the market monitor window: column positions and designer widths for the lvmonitor
' ListView, a sort state per column, and a constructor that rebuilds the saved view from the INI
' file. The constructor runs in a fixed order. It builds MappaColonneMonitor from the column
' headers, splits them into visible and hidden lists using the saved settings, loads the formula
' columns, and only then calls AggiornaColonneVisualizzate before applying theme and images. A
' pair of helpers creates and releases the pen and fonts shared by custom drawing.
' CreaMenuCartellaStrategie builds a nested strategy menu from a folder tree.
Option Explicit On

Imports System.Windows.Forms
Imports System.IO
Imports Newtonsoft
Imports ScottPlot.WinForms
Imports ScottPlot
Imports ScottPlot.Plottables

Imports System.Security.Cryptography
Imports System.Net.Mail
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient
Imports System.Drawing.Drawing2D
Imports Betfair.ESAClient.Orders

Partial Public Class frmMonitorMercati
    Inherits System.Windows.Forms.Form

    Private m_currentStrategySlot As Integer = 1
    ''' <summary>
    ''' Replaced in New by the "BlinkMatched" INI value, which is also mirrored in the
    ''' BlinkColonnaVolumiTSMI check mark.
    ''' </summary>
    Private m_blinkcolonnavolumi As Boolean = True
    Private m_last_aggtotali As Date = Date.MinValue
    Public TotaleCashoutGlobale As Decimal = 0D
    ''' <summary>
    ''' -1 is below every valid ListView row index, so it matches no row until a real index is
    ''' stored.
    ''' </summary>
    Private rigaEvidCashOut As Integer = -1
    Private rigaEvidStrat As Integer = -1

    ''' <summary>
    ''' Positions in lvmonitor.Columns. Indices 0 to 3 are the hidden sort columns, so the visible
    ''' data starts at 4 and COLONNARACESTATUS is 39.
    ''' </summary>
    Public COLONNACOMPETITION As Integer = 4
    Public COLONNAINPLAY As Integer = 5
    Public COLONNASTATO As Integer = 6
    Public COLONNAPERCPUNTA As Integer = 7
    Public COLONNAPERCBANCA As Integer = 8
    Public COLONNAVOLUMI As Integer = 9
    Public COLONNADELAY As Integer = 10
    Public COLONNAMINPL As Integer = 11
    Public COLONNAMAXPL As Integer = 12
    Public COLONNACASHOUT As Integer = 13
    Public COLONNAPL As Integer = 14
    Public COLONNASCOMM_NA As Integer = 15
    Public COLONNASCOMM_AP As Integer = 16
    Public COLONNASCOMM_A As Integer = 17
    Public COLONNASCOMM_TR As Integer = 18
    Public COLONNASCOMM_SL As Integer = 19
    Public COLONNAHT As Integer = 20
    Public COLONNARIS As Integer = 21
    Public COLONNATEMPO As Integer = 22
    Public COLONNALASTAGG As Integer = 23
    Public COLONNASTRAT As Integer = 24
    Public COLONNASTATOSTRAT As Integer = 25
    Public COLONNALOGSTRAT As Integer = 26
    Public COLONNADATACH As Integer = 27
    Public COLONNAWINNER As Integer = 28
    Public COLONNAFORMULA1 As Integer = 29
    Public COLONNAFORMULA2 As Integer = NUMEROMAXFORMULE
    Public COLONNAFORMULA3 As Integer = 31
    Public COLONNASEL1 As Integer = 32
    Public COLONNASEL2 As Integer = 33
    Public COLONNASEL3 As Integer = 34
    Public COLONNASEL4 As Integer = 35
    Public COLONNASEL5 As Integer = 36
    Public COLONNANOTA As Integer = 37
    Public COLONNALASTSUSP As Integer = 38
    Public COLONNARACESTATUS As Integer = 39

    ''' <summary>
    ''' Designer widths of the columns, saved in New and used where no saved width is usable.
    ''' </summary>
    Private w_COLONNAINPLAY As Integer
    ''' <summary>
    ''' Each field is filled in New from the matching column header before any saved layout is
    ''' applied.
    ''' </summary>
    Private w_COLONNASTATO As Integer
    Private w_COLONNAPERCPUNTA As Integer
    Private w_COLONNAPERCBANCA As Integer
    Private w_COLONNAVOLUMI As Integer
    Private w_COLONNADELAY As Integer
    Private w_COLONNAMINPL As Integer
    Private w_COLONNAMAXPL As Integer
    Private w_COLONNACASHOUT As Integer
    Private w_COLONNAPL As Integer
    Private w_COLONNASCOMM_NA As Integer
    Private w_COLONNASCOMM_AP As Integer
    Private w_COLONNASCOMM_A As Integer
    Private w_COLONNASCOMM_TR As Integer
    Private w_COLONNASCOMM_SL As Integer
    Private w_COLONNAHT As Integer
    Private w_COLONNARIS As Integer
    Private w_COLONNATEMPO As Integer
    Private w_COLONNALASTAGG As Integer
    Private w_COLONNASTRAT As Integer
    Private w_COLONNASTATOSTRAT As Integer
    Private w_COLONNALOGSTRAT As Integer
    Private w_COLONNADATACH As Integer
    Private w_COLONNAWINNER As Integer
    Private w_COLONNAFORMULA1 As Integer
    Private w_COLONNAFORMULA2 As Integer
    Private w_COLONNAFORMULA3 As Integer
    Private w_COLONNASEL1 As Integer
    Private w_COLONNASEL2 As Integer
    Private w_COLONNASEL3 As Integer
    Private w_COLONNASEL4 As Integer
    Private w_COLONNASEL5 As Integer
    Private w_COLONNACOMPETITION As Integer
    Private w_COLONNANOTA As Integer
    Private w_COLONNALASTSUSP As Integer
    Private w_COLONNARACESTATUS As Integer

    ''' <summary>
    ''' One entry per column index 0 to 39, all starting unsorted. A column index of 40 or more
    ''' would fall outside this array.
    ''' </summary>
    Private ordinamento_LVMonitor As SortOrder() = Enumerable.Repeat(SortOrder.None, 40).ToArray()

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Created before any other setup, so later code can add to it without a null check.
        m_mercati_coinvolgimento = New List(Of String) 'inizializzo la lista di handles di mercati

        'salvo la larghezza corrente delle colonne per ripristinarle in caso di configurazioni errate confuse e non recuperabili
        w_COLONNAINPLAY = CHINGIOCO.Width
        w_COLONNASTATO = CHSTATO.Width
        w_COLONNAPERCPUNTA = CHBOOKP.Width
        w_COLONNAPERCBANCA = CHBOOKB.Width
        w_COLONNAVOLUMI = CHVOLUME.Width
        w_COLONNADELAY = CHDELAY.Width
        w_COLONNAMINPL = CHMINPL.Width
        w_COLONNAMAXPL = CHMAXPL.Width
        w_COLONNACASHOUT = CHCASHOUT.Width
        w_COLONNAPL = CHPL.Width
        w_COLONNASCOMM_NA = CHNONABB.Width
        w_COLONNASCOMM_AP = CHABBPARZ.Width
        w_COLONNASCOMM_A = CHABB.Width
        w_COLONNASCOMM_TR = CHTR.Width
        w_COLONNASCOMM_SL = CHSL.Width
        w_COLONNAHT = CHHT.Width
        w_COLONNARIS = CHRIS.Width
        w_COLONNATEMPO = CHTime.Width
        w_COLONNALASTAGG = CHLASTAGG.Width
        w_COLONNASTRAT = CHStrategia.Width
        w_COLONNASTATOSTRAT = CHStratStato.Width
        w_COLONNALOGSTRAT = CHStratLog.Width
        w_COLONNADATACH = CHDataCH.Width
        w_COLONNAWINNER = CHWinner.Width
        w_COLONNAFORMULA1 = CHFormula1.Width
        w_COLONNAFORMULA2 = CHFormula2.Width
        w_COLONNAFORMULA3 = CHFormula3.Width
        w_COLONNASEL1 = CHSel1.Width
        w_COLONNASEL2 = CHSel2.Width
        w_COLONNASEL3 = CHSel3.Width
        w_COLONNASEL4 = CHSel4.Width
        w_COLONNASEL5 = CHSel5.Width
        w_COLONNACOMPETITION = CHCompetition.Width
        w_COLONNANOTA = CHNota.Width
        w_COLONNALASTSUSP = CHLastSusp.Width
        w_COLONNARACESTATUS = CHRaceStatus.Width

        ' Shares the main form's flag image list instead of loading a separate copy.
        lvmonitor.SmallImageList = GLOB_MAINFORM.ImlFlags

        'serve a togliere lo sfarfallio dalla listview...
        lvmonitor.GetType().GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(lvmonitor, True, Nothing)

        ' The orange status strip and title suffix appear only in simulation mode when
        ' NoSimulationDetails is off.
        If ModoSIMULAZIONE And Not NoSimulationDetails Then
            Me.Text = My.Resources.RisorseBT.TITOLO_F_Monitor_Mercati & " | " & My.Resources.RisorseBT.Simul_Attivata
            StatusStrip1.BackColor = Drawing.Color.DarkOrange
        Else
            Me.Text = My.Resources.RisorseBT.TITOLO_F_Monitor_Mercati
            StatusStrip1.BackColor = SystemColors.Control
        End If


        If GLOB_ISTEMASCURO Then
            'rimuove le separazioni (disegnate come linee orizzontali chiare) tra le righe della listview se è attivo il tema scuro
            lvmonitor.GridLines = False
        End If


        'determina la mappa di colonne nella view
        MappaColonneMonitor = New Dictionary(Of String, String)
        ' Maps each column's Tag to its header text. A duplicate Tag makes Dictionary.Add throw,
        ' and New has no handler, so the form would fail to construct.
        For Each ch As ColumnHeader In lvmonitor.Columns
            If ch.Index > 3 Then 'salta le prime 4 colonne invisibili create per gestire l'ordinamento
                MappaColonneMonitor.Add(CStr(ch.Tag), ch.Text)
            End If
        Next

        TSBStrat1.ToolTipText = "Slot " & My.Resources.RisorseBT.Strategia & " 1"
        TSBStrat2.ToolTipText = "Slot " & My.Resources.RisorseBT.Strategia & " 2"
        TSBStrat3.ToolTipText = "Slot " & My.Resources.RisorseBT.Strategia & " 3"
        TSBStrat4.ToolTipText = "Slot " & My.Resources.RisorseBT.Strategia & " 4"
        TSBStrat5.ToolTipText = "Slot " & My.Resources.RisorseBT.Strategia & " 5"
        TSBStrat1.Image = My.Resources.RisorseBT._16_strategia1
        TSBStrat2.Image = My.Resources.RisorseBT._16_strategia2
        TSBStrat3.Image = My.Resources.RisorseBT._16_strategia3
        TSBStrat4.Image = My.Resources.RisorseBT._16_strategia4
        TSBStrat5.Image = My.Resources.RisorseBT._16_strategia5

        'Ripristina configurazione colonne
        Dim cVis As String 'colonne visibili
        Dim cVisW As String 'larghezza colonne visibili
        Dim dc() As String
        ' The default list applies only when the key is missing. Its entries are compared with
        ' column Tags when the hidden list is built below.
        cVis = leggiChiaveINI(MONITORSECTCOLUMNS, "Columns", "CHCompetition,CHINGIOCO,CHSTATO,CHBOOKP,CHBOOKB,CHVOLUME,CHDELAY,CHMINPL,CHMAXPL,CHCASHOUT,CHPL,CHNONABB,CHABBPARZ,CHABB,CHTR,CHSL,CHHT,CHRIS,CHTime,CHLASTAGG,CHLastSusp,CHStrategia,CHStratStato,CHStratLog,CHDataCH,CHWinner,CHSel1")
        listaTAGColonneVis = New List(Of String)
        ' An empty stored value leaves the visible list empty, so every mapped column ends up in
        ' listaTAGColonneNascoste.
        If cVis.Length > 0 Then
            dc = cVis.Split(",")
            listaTAGColonneVis = dc.ToList
        End If
        listaWIDTHColonneVis = New List(Of Integer)
        cVisW = leggiChiaveINI(MONITORSECTCOLUMNS, "ColumnsWidth", "")
        ' Entries that are not integers are dropped without a placeholder. For example,
        ' "120,abc,80" gives [120, 80], so later widths move up one position relative to the
        ' visible tags.
        If cVisW.Length > 0 Then
            dc = cVisW.Split(",")
            Dim nd As Integer
            For i As Integer = 0 To dc.Length - 1
                If Integer.TryParse(dc(i), nd) Then listaWIDTHColonneVis.Add(nd)
            Next
        End If
        listaTAGColonneNascoste = New List(Of String)
        ' Any column in the map that is not in the visible list is treated as hidden, including
        ' columns added after the INI was written.
        For Each ki As KeyValuePair(Of String, String) In MappaColonneMonitor
            If Not listaTAGColonneVis.Contains(ki.Key) Then listaTAGColonneNascoste.Add(ki.Key)
        Next
        CHFormula1.Text = leggiChiaveINI(MONITORSECTCOLUMNS, "Formula1Title", "Formula 1")
        CHFormula2.Text = leggiChiaveINI(MONITORSECTCOLUMNS, "Formula2Title", "Formula 2")
        CHFormula3.Text = leggiChiaveINI(MONITORSECTCOLUMNS, "Formula3Title", "Formula 3")
        ' CBool on the text accepts numeric strings such as "1" or "0" and "True"/"False". Any
        ' other text throws InvalidCastException.
        m_blinkcolonnavolumi = CBool(leggiChiaveINI(MONITORSECTCOLUMNS, "BlinkMatched", "1"))
        BlinkColonnaVolumiTSMI.Checked = m_blinkcolonnavolumi
        IPulsantiStrategiaTSMI.Checked = CBool(leggiChiaveINI(MONITORSECT, "StrategyButtonsBehavior", "0"))
        CreaSegnaleToolStripMenuItem.Image = My.Resources.RisorseBT._16_addsegnale
        MostraSegnaliMercatoTSMI.Image = My.Resources.RisorseBT._16_segnale

        'ripristina le formule da INI
        m_formule = New List(Of cl_FormulaMonitor)
        ' Reads Formula1, Formula2 and so on, each in the form "column#market type#formula". The
        ' first missing key, value without "#", or value without exactly three parts ends loading.
        ' A gap such as Formula2 missing therefore drops Formula3, and a formula that itself
        ' contains "#" also stops the loop.
        Dim ni As Integer = 1
        ' Do...Loop While always reads Formula1, even if NUMEROMAXFORMULE is below 1.
        Do
            Dim ln As String = leggiChiaveINI(MONITORSECTCOLUMNS, "Formula" & ni.ToString, "")
            If (ln.Trim.Length > 0) AndAlso ln.Contains("#") Then
                Dim dt() As String = ln.Split("#")
                If dt.Count = 3 Then
                    Dim nf As New cl_FormulaMonitor
                    ' The column comes from BTCint of the first field, and the other two fields
                    ' are stored as text.
                    nf.colonna = BTCint(dt(0))
                    nf.tipomercato = dt(1)
                    nf.formula = dt(2)
                    m_formule.Add(nf)
                Else
                    Exit Do
                End If
                ni += 1
            Else
                Exit Do
            End If
        Loop While ni <= NUMEROMAXFORMULE

        ' Must run after the visible and hidden lists, widths and formulas are loaded, because it
        ' works from them.
        AggiornaColonneVisualizzate()

        If GLOB_ISTEMASCURO Then
            'applica il tema scuro
            UseImmersiveDarkMode(Me.Handle, True)

            'Applica lo schema colori con azzurro anche dentro la listview
            ApplicaSchemaColori(Me, Me.Controls)

            'applica lo schema colori al menu contestuale
            ApplicaSchemaColoriAControllo(ContextMenuStrip1)

            ' In the dark theme these two toolbar images are inverted so they stay visible on a
            ' dark background.
            TSB_OnTop.Image = InvertImageColors(My.Resources.RisorseBT._16_topmost)
            TSB_Delete.Image = InvertImageColors(My.Resources.RisorseBT._16_trash)
        Else
            TSB_Delete.Image = My.Resources.RisorseBT._16_trash
            TSB_OnTop.Image = My.Resources.RisorseBT._16_topmost
        End If

        EditaNotaMercatoToolStripMenuItem.Image = My.Resources.RisorseBT._16_edit
        ChiudiMercatoTSMI.Image = My.Resources.RisorseBT._16_window_close
        TSB_ApriMercato.Image = My.Resources.RisorseBT._16_open_mkt
        ApriMercatoTSMI.Image = My.Resources.RisorseBT._16_open_mkt
        ApriMercatoLadderTSMI.Image = My.Resources.RisorseBT._16_paginaladder
        ApriFinestraMercatoSoloLadderTSMI.Image = My.Resources.RisorseBT._16_ladder
        InformazioniMercatoTSMI.Image = My.Resources.RisorseBT._16_info
        ApriFinestraMercatoSoloGrigliaTSMI.Image = My.Resources.RisorseBT._16_sologriglia
        AggiungiRimuoviMercatoDaPreferitiTSMI.Image = My.Resources.RisorseBT._16_pref
        TSB_Preferiti.Image = My.Resources.RisorseBT._16_fav_win
        ' These items take their images from the matching toolbar buttons. TSB_Delete was already
        ' set above, so EliminaMercato gets the theme-dependent trash icon here.
        SelezionaTuttiToolStripMenuItem.Image = TSB_Seleziona_Tutti.Image
        EliminaMercatoToolStripMenuItem.Image = TSB_Delete.Image
        EliminaChiusiToolStripMenuItem.Image = TSB_EliminaChiusi.Image
        AvviaStrategiaToolStripMenuItem.Image = TSB_Restart.Image
        ArrestaStrategiaToolStripMenuItem.Image = TSB_Stop.Image
        AnnullaStrategiaToolStripMenuItem.Image = TSB_AnnullaStrategia.Image

        TSB_Nota.Image = My.Resources.RisorseBT._16_edit
        ' These two lines replace the images copied a few lines earlier for SelezionaTutti and
        ' EliminaMercato with fixed resources.
        SelezionaTuttiToolStripMenuItem.Image = My.Resources.RisorseBT._16_selectall
        EliminaMercatoToolStripMenuItem.Image = My.Resources.RisorseBT._16_trash
        CopiaLaTabellaNegliAppuntiToolStripMenuItem.Image = My.Resources.RisorseBT._16_copy
        TabMercatiTSMI.Image = My.Resources.RisorseBT._16_tabellone_mercati
        TSB_Seleziona_Tutti.Image = My.Resources.RisorseBT._16_selectall

        ' The simulation label text and color are set unconditionally here; whether it is shown is
        ' not decided in this method.
        TSL_Simulation.Text = My.Resources.RisorseBT.Simul_Attivata
        TSL_Simulation.BackColor = Drawing.Color.DarkOrange

        DutchingTSMI.Image = My.Resources.RisorseBT._16_Dutching
        ScommesaMultiplaTSMI.Image = My.Resources.RisorseBT._16_scomm_multi

        TSL_MinPL.Text = ""
        TSL_MaxPL.Text = ""

        ' MODOXTRADER takes precedence over the jurisdiction. A jurisdiction other than IT, COM or
        ' ES leaves HelpNamespace unchanged.
        If MODOXTRADER Then
            HelpProvider1.HelpNamespace = AESD("9ox79TZAYJNG2QN9P6/0gF==hj5g9eSoWI7wIVBXxdiyENcv3ntSO3nGuut0VJPKzfgEzrmtMRucald7jHVSjLJ4NXeP9/MiN2sUK5fYq1NVONl8qjMeQjG1/xFOV5Gvh4NB+mnbsvOCA/3DUhCiRfda0cjgnTgmcVSftJBJgt1HFp/+tvnr0WcGsyUdAeLDbkw=", API_KEY)
        ElseIf ExchangeJurisdiction = "IT" Then
            HelpProvider1.HelpNamespace = AESD("g0fX4oNQCRjlFV/Tl8BpSN==hJh/Z3cY1daBdaolr76UyhfWZNHjos8DXfj9g2ccFpk18LqJo0VIcIMp+IglT5fIjBSL0iDzKZwJpwC0bgaSq+Pn8loZE8gb6WifBknOr+hoVFM0E8nuTpXLccq4YL4RvawfXoh5XqoO0aS4iZBEab==", API_KEY)
        ElseIf ExchangeJurisdiction = "COM" Then
            HelpProvider1.HelpNamespace = AESD("rJaRtyOJNS9048Sv+mwukJ==C8paKHT5/5EwAL0m8OgGhZ6K/Epd0V/cZQ/B7nuZsqEMOaBA2n2mg0EQoBWDo6oBObG8Q9F5YDyQdlOBxxlFf+ItBRY7/mOMOXmWARfxLOKTE2yxUz0LYzBKImkB/eucASXgOa1sG+ssHrdDfudfqR==", API_KEY)
        ElseIf ExchangeJurisdiction = "ES" Then
            HelpProvider1.HelpNamespace = AESD("A+azVYrpCw2W5LK93gMDdO==whFg9mQ/kbJBri0wMKbXtNqhvZKNji5S2VlajQ7hwESJU3cHeX9EBkCi1Bmtv6ulmzevZrQt8vDktDzUbRIzob0m4255XFupbGAJT6yogFLP3HMm4YEDxlN49++8JiCblfaUyLDrgwMKANoSjqMguH==", API_KEY)
        End If

        ' Panel2 keeps its size when the window is resized, and Panel1 takes up the change. Not
        ' under Mono, where a fixed Panel2 that was collapsed opens again at its minimum size.
        If Type.GetType("Mono.Runtime") Is Nothing Then SplitContainer1.FixedPanel = FixedPanel.Panel2

        ' Started last, after all lists, columns and theme are in place.
        tmr_totali.Start()

    End Sub

    ''' <summary>
    ''' Shared by custom drawing. They are created by initializeGraphicResources and released by
    ''' DisposeGraphicsResources.
    ''' </summary>
    Private m_pennaYellowSp2 As Drawing.Pen
    Private m_font9Bold As Drawing.Font
    Private m_font9 As Drawing.Font
    Private Sub initializeGraphicResources()
        Try
            ' The pen takes its color from the yellow brush and is widened to 2.
            m_pennaYellowSp2 = New Drawing.Pen(Brushes.Yellow) With {.Width = 2}
            m_font9Bold = New Drawing.Font("Segoe UI", 9, FontStyle.Bold, GraphicsUnit.Point)
            m_font9 = New Drawing.Font("Segoe UI", 9, FontStyle.Regular, GraphicsUnit.Point)
        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    Private Sub DisposeGraphicsResources()
        Try
            ' The null checks let this run even when the create method never ran or failed
            ' partway.
            If m_pennaYellowSp2 IsNot Nothing Then m_pennaYellowSp2.Dispose()
            If m_font9Bold IsNot Nothing Then m_font9Bold.Dispose()
            If m_font9 IsNot Nothing Then m_font9.Dispose()
        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Fills dditems with one submenu per subfolder, built by recursion, followed by the strategy
    ''' files in this folder. Subfolders therefore always come before strategies at each level. Each
    ''' recursive call has its own Try, so an error in one subfolder stops only that branch, and
    ''' items already added stay in place.
    ''' </summary>
    Private Sub CreaMenuCartellaStrategie(cartella As String, ByRef dditems As ToolStripItemCollection)
        Try
            ' Keyed by file path, which is unique, with the strategy name as the value so items
            ' can be sorted by displayed name.
            Dim nl As New Dictionary(Of String, String)

            'crea i sottomenu
            Dim dirs() As String = IO.Directory.GetDirectories(cartella)
            For Each d As String In dirs
                Dim nm As ToolStripMenuItem
                ' The assignment relies on Add(text) creating a ToolStripMenuItem, whose
                ' DropDownItems then receive the nested level.
                nm = dditems.Add(Path.GetFileName(d))
                nm.Image = My.Resources.RisorseBT._16_folder
                nm.ImageScaling = ToolStripItemImageScaling.None
                nm.ForeColor = temaSelezionato.menuItemFG
                nm.BackColor = temaSelezionato.menuItemBG
                CreaMenuCartellaStrategie(d, nm.DropDownItems)
            Next
            'crea gli item
            For Each f As String In IO.Directory.GetFiles(cartella, "*.bts").OrderBy(Function(s) s).ToList
                Dim nst As clStrategia = LeggiStrategiaDaFile(f)
                If Not nst Is Nothing Then
                    ' A strategy is skipped if it is locked, marked to be hidden from the menu, or
                    ' requires a start from a selection. A file that LeggiStrategiaDaFile cannot
                    ' read (Nothing) is skipped too.
                    If nst.PWprotected(False) <> STRTG_protectionStatus.Locked Then 'salta se è protetta
                        If Not nst.NascondiDaMenuApplicazione Then 'salta se è specificato di nascondere 
                            If Not nst.StrategiaRichiedeStartDaSelezione Then  'se la strategia prevede selmerc start dalla app...
                                nl.Add(f, nst.nome)
                            End If
                        End If
                    End If
                End If
            Next


            ' Sorting by name means two strategies with the same name in one folder both appear,
            ' in no defined relative order.
            For Each k As KeyValuePair(Of String, String) In nl.OrderBy(Function(d) d.Value)
                Dim nmi As ToolStripItem
                nmi = dditems.Add(k.Value)
                ' The Tag holds the full file path, which MenuStrategie_Clicked receives through
                ' the sender.
                nmi.Tag = k.Key
                ' Only the file path is lower-cased, so it matches a quick-start slot only if the
                ' stored GLOB_strategieImmediate value is already lower-case. Slots 1 to 5 get
                ' their own icons, and anything else gets the generic automation icon.
                If k.Key.ToLower = GLOB_strategieImmediate(1) Then
                    nmi.Image = My.Resources.RisorseBT._16_strat1
                ElseIf k.Key.ToLower = GLOB_strategieImmediate(2) Then
                    nmi.Image = My.Resources.RisorseBT._16_strat2
                ElseIf k.Key.ToLower = GLOB_strategieImmediate(3) Then
                    nmi.Image = My.Resources.RisorseBT._16_strat3
                ElseIf k.Key.ToLower = GLOB_strategieImmediate(4) Then
                    nmi.Image = My.Resources.RisorseBT._16_strat4
                ElseIf k.Key.ToLower = GLOB_strategieImmediate(5) Then
                    nmi.Image = My.Resources.RisorseBT._16_strat5
                Else
                    nmi.Image = My.Resources.RisorseBT._16_automaz
                End If
                nmi.ImageScaling = ToolStripItemImageScaling.None
                nmi.ForeColor = temaSelezionato.menuItemFG
                nmi.BackColor = temaSelezionato.menuItemBG
                AddHandler nmi.Click, AddressOf MenuStrategie_Clicked
            Next
        Catch ex As Exception
            Dim mb As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", mb.ReflectedType.FullName, mb.Name, String.Join(",", mb.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

End Class
