' Declares the state of a Windows Forms user control, as fields only, with no methods. The fields
' cover a range of ladder rows, a market id, cached pens, brushes and fonts for drawing, an
' asynchronously loaded chart image with its HttpClient and cancellation source, ScottPlot
' plottables, mouse row and column, and a group of BLINKA_ fields. Public fields such as idMercato
' and RIF_frmMercato can be set by any caller directly, with no validation or change notification.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class bookladder
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    Private Const BORDOCONTROLLO As Integer = 1
    Private Const LARGHEZZABARRAMAPPABOOK As Integer = 25


    ''' <summary>
    ''' m_primariga and m_ultimariga are Long while m_numero_righe is Integer, so arithmetic between
    ''' them widens to Long and must be narrowed explicitly before it is stored back in the count.
    ''' </summary>
    Private m_primariga As Long
    Private m_ultimariga As Long
    Private m_numero_righe As Integer

    Public idMercato As String

    Private risCalcio As mod_RisultatiBT.cls_BTRis
    Private risTB As modBFTennisScores.BFTennisResult

    Private m_ideventoRIS As String
    Private m_modotabellone As Boolean
    Private Const m_TEMPOEVID As Integer = 400

    Private Const TIMER_GRAFICI_SEC As Integer = 15
    Private m_aggiornandograficiladders As Boolean

    'quadratini scommesse ladder
    Private Const LARGQUADSCOMM As Integer = 15


    Private Const DISTBORDODXQUADSCOMM As Integer = 68
    Private Const DISTBORDOUPQUADSCOMM As Integer = 3

    Private f_pannelloinf_detached As frmDetached
    Private m_linguettetabnascoste As Boolean
    Private m_primoresize As Boolean



    Private m_cesegnalepunta As Boolean
    Private m_cesegnalebanca As Boolean

    'colori mercato
    Private m_brushcolcashouttemascuro As System.Drawing.Brush
    Private m_brushpredictorsfondo As System.Drawing.Brush
    Private m_brushpredictortesto As System.Drawing.Brush
    Private m_brushsfondofasciatradata As System.Drawing.Brush

    'penne
    Private m_pennalineawinner As Pen
    Private m_pennalinealoser As Pen

    ''' <summary>
    ''' Pens, brushes and fonts wrap GDI+ handles and implement IDisposable, so each one that is
    ''' created should be disposed when the control is disposed.
    ''' </summary>
    Private m_pennaLineeCrescente As Pen
    Private m_pennaLineeDecrescente As Pen
    Private m_pennaLineeCostante As Pen

    Private m_pennaCandeleCrescente_sp5 As Pen
    Private m_pennaCandeleDecrescente_sp5 As Pen
    Private m_pennaCandeleCostante_sp5 As Pen

    Private m_penna_bordo_sp1 As Pen

    Private m_penna_bordo_sp2 As Pen

    Private m_penback As Pen
    Private m_penlay As Pen

    Private m_pennablusp2 As Pen
    Private m_pennabiancasp2 As Pen

    Private m_pennatimers As Pen

    Private m_penna_colorimiglquoteinplay As Pen

    Private m_pennayellowgreensp3 As Pen

    Private m_pennadarkgreysp1 As Pen

    Private m_pennaDarkOrangesp2 As Pen


    Private m_pennaYellowsp3 As Pen


    'font
    Private m_font8Bold As Font


    ''' <summary>
    ''' A CancellationTokenSource is IDisposable, and cancelling it affects every operation holding
    ''' its token, so a replaced instance should be cancelled and disposed rather than just
    ''' overwritten.
    ''' </summary>
    Private imageDownloadCts As System.Threading.CancellationTokenSource

    'grafico asincrono
    Private m_graphicresinit As Boolean
    ''' <summary>
    ''' Bitmap holds unmanaged image memory, so assigning a new image without disposing the previous
    ''' one keeps the old memory until finalization.
    ''' </summary>
    Private m_image_grafico As Bitmap
    ''' <summary>
    ''' HttpClient is meant to be reused across requests, so one instance per control avoids opening
    ''' a new connection pool for every download.
    ''' </summary>
    Private myclientgrafico As System.Net.Http.HttpClient

    Private m_pennaTratteggioGrSX As Pen
    Private Const passoGrSX As Integer = 6
    Private pennaRipetizioni As Pen
    Private brushscrittaripetizioni As Brush
    Public pannelloInfStaccato As Boolean


    Public staccato As Boolean


    Private m_graficoBF_Prob As Boolean


    Private m_originalTabSize As Size
    Private m_DisegnareColCashout As Boolean
    ''' <summary>
    ''' Decimal fields start at 0, so until these are assigned, a stored value of zero cannot be
    ''' told apart from no value at all.
    ''' </summary>
    Private m_precf1 As Decimal
    Private m_precf2 As Decimal
    ''' <summary>
    ''' The array is Nothing until it is allocated, so any indexing must check for Nothing first.
    ''' </summary>
    Private m_cashoutDiRiga As Decimal()


    Private m_SCPLOT_nosincroassi As Boolean
    ''' <summary>
    ''' Keeping references to the plottables lets their data be replaced in place instead of
    ''' rebuilding the plot.
    ''' </summary>
    Private scplot As ScottPlot.Plottable.ScatterPlot
    Private SCPLOT_volumiplot As ScottPlot.Plottable.BarPlot

    Private m_RigaLadderMax As Long

    Public iBTR_selezionato As Integer

    Private m_mbook_runner_index_b0 As Integer

    Public RIF_frmMercato As frmMercato

    Private primodisegnopostrading As Boolean

    Private m_picgridposclick As Point
    Private Const MINIMOPIXTRASC As Integer = 3

    Private m_HidePulsScommRapida As Boolean

    'dutching
    Public colonnaPosizionamento As Integer
    Private m_BL_numerorunners As Integer



    Public BL_PannelloInfAttivo As Boolean
    Public BL_PulsantiStakeAttivi As Boolean

    Private m_QuestoSpazioGrafico As Integer
    Private m_QuestoSPazioPercentuale As Integer

    Private m_rigamouse As Integer
    Private m_colonnamouse As Integer

    Private m_rigamouseCS As Integer
    Private m_colonnamouseCS As Integer

    Private m_fontpiccolo7 As Font
    Private m_fontpiccolo7bold As Font
    Private m_fontpiccolo6 As Font

    Private m_font9 As Font
    Private m_font8 As Font
    Private m_font7 As Font
    Private m_font9bold As Font
    Private m_font7Bold As Font


    ''' <summary>
    ''' BLINKA_riga starts at 0 and BLINKA_hoblinkato at False, so row 0 looks the same as the unset
    ''' state unless another field tells them apart.
    ''' </summary>
    Private BLINKA_riga As Integer
    Private BLINKA_brush As Brush
    Private BLINKA_hoblinkato As Boolean
    Private BLINKA_Lato_Scambio As modStrategie.STRTG_tipoLato
    Private BLINKA_Importo As Decimal


    Private precf1postrading As Decimal
    Private precf2postrading As Decimal

End Class
