' Holds the state of one market window, a designer-generated Windows Forms form: WithEvents
' control references, GDI+ brushes, pens and fonts for custom drawing, ScottPlot objects for
' charts, flags for tabs moved out into separate frmDetached windows, market and event
' identifiers, and fixed column indices for several list views. The class is Partial, so every
' Private field declared here is shared by all code of frmMercato. Almost none of these fields are
' initialised here, so each keeps its type's default until code assigns it. Two User32 imports at
' the end give the form native window messaging and mouse-capture release.
Option Strict On
Option Explicit On

Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESAClient.Stream
Imports Betfair.ESASwagger.Model
Imports Microsoft.Office.Interop
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms
Imports ScottPlot
Imports ScottPlot.Interactivity
Imports System.Drawing.Drawing2D
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.Web

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMercato
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are declared WithEvents, so any method with a Handles clause on one of them
    ''' is attached or detached automatically each time the field is reassigned, and assigning
    ''' Nothing drops those handlers.
    ''' </summary>
    Friend WithEvents lblTempoTrascorso As Label
    Friend WithEvents lblRisultato As Label
    Friend WithEvents ProbBar1 As ProbBar
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TSS_RitardoScomm As ToolStripStatusLabel
    Friend WithEvents TSS_TotaleAbbinate As ToolStripStatusLabel
    Friend WithEvents TimeBar1 As TimeBar
    Friend WithEvents lblScore As Label
    Friend WithEvents lblhome As Label
    Friend WithEvents lblAway As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TP_Ladder As TabPage
    Friend WithEvents TP_Griglia As TabPage
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents griglia As DataGridView
    Friend WithEvents lblInGioco As Label
    Friend WithEvents lblNomeEventoOrario As Label
    Friend WithEvents StatusUPDATEBOOKFREQUENCY As ToolStripStatusLabel
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton7 As RadioButton
    Friend WithEvents RadioButton6 As RadioButton
    Friend WithEvents RadioButton5 As RadioButton
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents TSS_StatoMercato As ToolStripStatusLabel
    Friend WithEvents TSB_OrdinaRunners As ToolStripDropDownButton
    Friend WithEvents TP_Scommesse As TabPage

    Private m_slot_menuaperto As Integer 'indice del runner selezionato col context menu della griglia (per capire su quale runner applicare le stoppate, riverse, ecc.)
    ''' <summary>
    ''' This array and the next are declared without bounds, so each is Nothing until a ReDim sizes
    ''' it, and indexing either one earlier throws NullReferenceException.
    ''' </summary>
    Private m_segnale_presente_punta() As Boolean 'per troncare cicli quando c'è almeno un segnale punta attivo sull'evento
    Private m_segnale_presente_banca() As Boolean 'per troncare cicli quando c'è almeno un segnale banca attivo sull'evento
    ''' <summary>
    ''' Drawing objects are held as fields so one instance can be reused across paints. Each one
    ''' holds a GDI+ handle that is freed only by Dispose.
    ''' </summary>
    Private m_brushSfondoScalperChiaro As Brush
    Private m_brushSfondoScalperScuro As Brush

    ' Brushes per colorare lo sfondo del runner quando è in scadenza
    Private m_brush_timer_pink As Brush
    Private m_brush_timer_blue As Brush


    Public risCalcio As mod_RisultatiBT.cls_BTRis
    Public risTB As BFTennisResult

    ''' <summary>
    ''' Size is a value type, so both fields read as 0 by 0 until assigned, and any comparison made
    ''' before that sees an empty size.
    ''' </summary>
    Private m_originalsize As Size
    Private m_minoriginalsize As Size


    ''' <summary>
    ''' Both counts start at 0 and the flag starts at False, so loops bounded by these counts do
    ''' nothing until they are set.
    ''' </summary>
    Private m_numeroladders As Integer
    Private m_numero_runners As Integer
    Private m_caricamento As Boolean

#Region "DragDrop"
    'used to store a reference to the book being dragged
    Public ladderBeingDragged As bookladder

#End Region

    Const BORDOGRAFICOX As Integer = 2
    Const BORDOGRAFICOY As Integer = 2



#Region "Proprieta"

    Private m_abilitaresize As Boolean
#End Region

#Region "Finestra Detachable"
    Private m_selezionato_griglia As Boolean
    Private m_selezionato_ladders As Boolean
    Private m_selezionato_traderscopio As Boolean
    Private m_cisonoH2H As Boolean
    ''' <summary>
    ''' This holds FormWindowState.Normal, the enum's zero value, until the first assignment.
    ''' </summary>
    Private m_lastFormState As FormWindowState

    Const STAT_BORDO As Integer = 15


    Const m_ImaginaryBorderSize As Integer = 4    'ADDED
    ''' <summary>
    ''' The value 2 is the Win32 hit-test code for a window's title bar. It pairs with the
    ''' ReleaseCapture and SendMessage imports below, which can make a click on the form behave like
    ''' a click on its caption.
    ''' </summary>
    Const HT_CAPTION As Integer = &H2         'ADDED

    ''' <summary>
    ''' The connection flag is stored apart from the two interop references. A True flag does not by
    ''' itself prove the workbook and sheet are set, and while the fields hold them the Excel COM
    ''' objects stay referenced.
    ''' </summary>
    Private m_ExcelConnected As Boolean
    Private myExcelBook As Excel.Workbook
    Private myExcelSheet As Excel.Worksheet
    Private PRIMACOLONNAPUNTA As Integer ' era a 10. Numero colonna in cui si trova la prima colonna punta della griglia di scommessa multipla
    Private Griglia_NAP As Integer
    Private m_forzaCashoutTotNoDisp As Boolean
    Private descrSceltaRapidaCashTot As String

    ''' <summary>
    ''' These are public Strings, so they read as Nothing, not as an empty string, until a caller
    ''' assigns them.
    ''' </summary>
    Public FRMMKT_idMercato As String
    Public FRMMKT_idevento As String
    Public FRMMKT_idsport As String
    Public FRMMKT_ideventoRIS As String

    Public eratopmost As Boolean

    Private m_mercatosettato As Boolean
    ''' <summary>
    ''' The four UNDER_OVER identifiers follow the same pattern as idMKTMATCH_ODDS, one String each,
    ''' and each is Nothing until assigned.
    ''' </summary>
    Private idMKTMATCH_ODDS As String
    Private idMKTUNDER_OVER_05 As String
    Private idMKTUNDER_OVER_15 As String
    Private idMKTUNDER_OVER_25 As String
    Private idMKTUNDER_OVER_35 As String


#Region "Detach Frame"
    Private m_frmLVOrdiniStaccata As frmDetached
    Private m_rifFRMLadderstaccata As frmDetached

    Public lvordinistaccata As Boolean
    Public tabQE_staccata As Boolean
    Public tabTS_staccata As Boolean
    Public tabPredictor_staccata As Boolean
    Public tabVM_staccata As Boolean
    Public tabCasi_staccata As Boolean
    Public tabLog_staccata As Boolean
    Public tabGrid_staccata As Boolean
    Public tabStat_staccata As Boolean
    Public tabLadder_staccata As Boolean
    Public tabInAttesa_staccata As Boolean

#End Region

    Private m_predictorAttivo As Boolean

#Region "Gestione LV in attesa"


#End Region

#Region "Variabili lvOrdini"


#End Region

#Region "Variabili lvQuoteEq"

#End Region

#Region "MOUSE SU GRIGLIA"
    ''' <summary>
    ''' Row and column both start at 0, which is also a valid grid position, so before the first
    ''' mouse update they point at the top-left cell.
    ''' </summary>
    Private m_grid_mouser As Integer
    Private m_grid_mousec As Integer
    Private m_grid_parteinf As Boolean 'vero quando il mouse è sull'ultima puntata punta o banca disponibile
    Private m_grid_parteinf2 As Boolean 'vero quando il mouse è su uno degli ultimi 4 back/4lay
#End Region

    Private Detach_StartPosition As Point

    Private DragRows_StartPosition As Point

    Private m_VideoDisponibile As Boolean

    'Form associata: le form vengono aperte tutte insieme
    Private myfrmanimazione As frmVideo         'Animazione
    Private myfrmformazioni As frmStatistiche 'Statistiche
    Private myfrmchart As frmChart
    Private myfrmDettagli As frmGenericList ' Dettaglio scommesse NON ABBINATE (call)
    ''' <summary>
    ''' The list is Nothing until it is created with New, so adding a chart before that throws.
    ''' </summary>
    Private myfrmsCandleStick As List(Of frmCandleStickChart) 'grafici candlestick


    Private myfrmTimer As frmMKTTime 'Low latency

#Region "GRIGLIA"

    ''' <summary>
    ''' These three arrays carry no shared length. Nothing in their types ties them together, so any
    ''' resize has to be applied to all three before they are indexed by the same position.
    ''' </summary>
    Private m_BlinkaGriglia() As Boolean
    Private m_BlinkaGrigliaLATO() As modStrategie.STRTG_tipoLato
    Private m_BlinkaGrigliaBrush() As Brush

#End Region

#Region "Grafici"
    Private m_PREDICTOR_primarappr_fatta As Boolean

#Region "RACE TIME"


#End Region

#End Region

    Private font10bold As Font
    Private font9bold As Font
    Private font12Bold As Font
    Private font8bold As Font
    Private font7bold As Font
    Private font8regular As Font
    Private font9regular As Font
    Private font7small As Font

    ''' <summary>
    ''' Both arrays hold ScottPlot scatter series with no preset length, so each is Nothing until
    ''' sized.
    ''' </summary>
    Private predictorplots() As ScottPlot.Plottable.ScatterPlot
    Private pointsplots() As ScottPlot.Plottable.ScatterPlot

    Private datix90() As Double
    Private NumeroPuntiPredictor As Integer
    Private PredictorNGRefUnderOver As Decimal
    Private xpuntipredictor() As Double
    Private ListaEventiPredictor As List(Of mod_RisultatiBT.EventoNelTempo)
    Private chplot As ScottPlot.Plottable.Crosshair

    Private m_pennaevid As Pen
    Private m_pennaGraficoGrid As Pen
    Private m_pennaGraficoGridInPlay As Pen
    Private m_penSospesoTratt As Pen
    Private m_penChiusoTratt As Pen
    Private m_peninizioGrafico As Pen
    Private m_penna_griglia_grafico As Pen
    Private m_penna_grafico_quota_costante As Pen
    Private m_penna_grafico_quota_crescente As Pen
    Private m_penna_grafico_quota_decrescente As Pen
    Private m_penna_bordo As Pen

    'pennelli per lo scalper
    Private m_pennablusp2 As Pen
    Private m_pennabiancasp2 As Pen
    Private m_pennagiallasp2 As Pen

    Private m_colore_tabcontrolBG As Color ' colore dashboard utilizzata
    Private m_brushtestobanca As Brush
    Private m_brushtestopunta As Brush
    Private m_brushfavorita As Brush

#Region "AutoStrategia"

    Private m_AS_IBTRMouse As Integer               'indice del runner su cui è selezionato il menu (verrà utilizzato per individuare l'indice della strategia)

#End Region

#Region "CASHOUT"
    'coordinate del mouse e figura che presenta il mouse

    Private m_mousex_cella As Integer
    Private m_mousey_cella As Integer
    Private m_MouseOnCashoutGrid1 As Boolean 'mi indica se il mouse si trova attivato sul cashout
    Private m_MouseOnCashoutGrid2 As Boolean 'mi indica se il mouse si trova sul cashout totale
#End Region

    Private listadatiypredictor As List(Of datiypredictor)
    Private vlineatt As ScottPlot.Plottable.VLine
    Private mylegend As Renderable.Legend

    Private m_PrimaElabBookFatta As Boolean

    Private listaladders As List(Of bookladder)


#Region "Colonne lvOrdini"

    ''' <summary>
    ''' Column positions in the orders list view. The numbers skip 2 and 13, so those positions hold
    ''' columns that have no constant here, and moving any column means renumbering every constant
    ''' after it.
    ''' </summary>
    Const ORDINICOLONNANOME As Integer = 1
    Const ORDINICOLONNALATO As Integer = 3
    Const ORDINICOLONNAPERSIST As Integer = 4
    Const ORDINICOLONNADATAINS As Integer = 5
    Const ORDINICOLONNAQUOTARICH As Integer = 6
    Const ORDINICOLONNASTAKE As Integer = 7
    Const ORDINICOLONNAQTAESEG As Integer = 8
    Const ORDINICOLONNAQTARIM As Integer = 9
    Const ORDINICOLONNAQUOTAMEDIA As Integer = 10
    Const ORDINICOLONNASTATO As Integer = 11
    Const ORDINICOLONNADATAESEC As Integer = 12
    Const ORDINICOLONNASEPERDE As Integer = 14
    Const ORDINICOLONNACANCELLA As Integer = 15

#End Region


#Region "Colonne lvPending"

    ''' <summary>
    ''' The pending-list constants start at 3 and then run from 5 through 11 without a gap, so
    ''' columns 0 to 2 and 4 have no named index.
    ''' </summary>
    Private Const ATTESACOLONNADATA As Integer = 3
    Private Const ATTESACOLONNASTAKE As Integer = 5
    Private Const ATTESACOLONNAPATT As Integer = 6
    Private Const ATTESACOLONNAPESEC As Integer = 7
    Private Const ATTESACOLONNASMART As Integer = 8
    Private Const ATTESACOLONNAINSEGUI As Integer = 9
    Private Const ATTESACOLONNACANCELLA As Integer = 10
    Private Const ATTESACOLONNAEDIT As Integer = 11

#End Region


#Region "Colonne lvLog"
    Private Const LOGCOLONNAORACONFERMA As Integer = 4
    Private Const LOGCOLONNABETID As Integer = 5
#End Region


#Region "Colonne lvCasi"
    ''' <summary>
    ''' Nine contiguous positions, 1 to 9. Averages and totals alternate for the back side and then
    ''' the lay side before the match-state columns.
    ''' </summary>
    Private Const LVCASICOLQMEDIAPUNTA As Integer = 1
    Private Const LVCASICOLTOTPUNTA As Integer = 2
    Private Const LVCASICOLQMEDIABANCA As Integer = 3
    Private Const LVCASICOLTOTBANCA As Integer = 4
    Private Const LVCASICOLNONABB As Integer = 5
    Private Const LVCASICOLPARZABB As Integer = 6
    Private Const LVCASICOLTOTABB As Integer = 7
    Private Const LVCASICOLESITOL As Integer = 8
    Private Const LVCASICOLESITON As Integer = 9


#End Region


#Region "Colonne lvQuoteEq"

    ''' <summary>
    ''' The columns are mirrored, RE then EQ for the back side and EQ then RE for the lay side, so
    ''' the two EQ columns sit next to each other at 3 and 4.
    ''' </summary>
    Const COLQP_RE As Integer = 2
    Const COLQP_EQ As Integer = 3
    Const COLQB_EQ As Integer = 4
    Const COLQB_RE As Integer = 5

#End Region

#Region "Colonne lvStoredValues"
    ''' <summary>
    ''' Index 2 has no constant, so the value column is 3 and not 2.
    ''' </summary>
    Private Const LVSTOREDV_NOME As Integer = 1
    Private Const LVSTOREDV_VALORE As Integer = 3
    Private Const LVSTOREDV_NOTA As Integer = 4
    Private Const LVSTOREDV_DATAORA As Integer = 5
    Private Const LVSTOREDV_MODIFICATODA As Integer = 6

#End Region

#Region "Adornamenti sulle scommesse"

    Private XdaDX_ScNA As Integer  'nel tempo non disponsibile servirà per tracciare una specie di x
    Private XdaDX_ScPA As Integer
    Private XdaDX_ScTA As Integer


#End Region

    Const LargRettangoliScomm As Integer = 14
    Const AltRettangoliScomm As Integer = 9 ' era 14
    Const YDaFondoRettScomm As Integer = 12 ' era 20

    ''' <summary>
    ''' A Date field defaults to Date.MinValue, so an elapsed time measured from it before the first
    ''' assignment comes out as a very large interval.
    ''' </summary>
    Private m_timelabel_last As Date

    Private m_panelscore As Panel


#Region "Eventi Tennis"
    Private m_prima_ricevuto_risultati As Boolean
    Private TENNIS_Min_Current_Set As Integer
#End Region

#End Region

    ''' <summary>
    ''' The wParam and lParam arguments are declared as Integer, so only 32-bit values can be
    ''' passed. With no CharSet given, marshalling uses the default ANSI setting, and the result is
    ''' whatever the receiving window procedure returns for that message.
    ''' </summary>
    <DllImport("User32", EntryPoint:="SendMessage")>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function

    ''' <summary>
    ''' This releases mouse capture held by a window of the calling thread. It returns True on
    ''' success, after which mouse input goes back to normal hit-testing.
    ''' </summary>
    <DllImport("User32", EntryPoint:="ReleaseCapture")>
    Private Shared Function ReleaseCapture() As Boolean
    End Function

End Class
