' Holds the designer-side declarations of the event form: child controls exposed with WithEvents,
' private state fields and fonts, and fixed column indexes and limits. The only interop is a
' SendMessage import from user32, paired with tree-view extended-style message constants that let
' a window handle be switched to double buffering. No methods or event handlers are defined here.
' The fields get values only when other parts of the partial class assign them.
Imports System.Runtime.InteropServices
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmEventi
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets other parts of this partial class attach handlers to these controls through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents TS_TextRis As ToolStripTextBox
    Friend WithEvents TSMI_Ris_2_0 As ToolStripMenuItem
    Friend WithEvents TSMI_Ris_3_0 As ToolStripMenuItem
    Friend WithEvents TSMI_Ris_5_0 As ToolStripMenuItem
    Friend WithEvents TSMI_Ris_4_0 As ToolStripMenuItem
    Friend WithEvents EventiSenzaRisultatoTSMI As ToolStripMenuItem
    Friend WithEvents CmbOverUnder As ComboBox
    Friend WithEvents PicRadarRes As PictureBox
    Friend WithEvents BtnTodaysCard As Button
    Friend WithEvents chkNormale As CheckBox
    Friend WithEvents chkFiltro As CheckBox
    Friend WithEvents CmbFiltriPredefiniti As ComboBox
    Friend WithEvents MKTCH_Evento As ColumnHeader
    Friend WithEvents MKTCH_Inizio As ColumnHeader
    Friend WithEvents MKTCH_Risultato As ColumnHeader
    Friend WithEvents MKTCH_TempoPartita As ColumnHeader

    Private m_inizializzato As Boolean ' utilizzata per capire se il form è arrivato al load completo..
    Private m_blocco_Check_modo As Boolean
    Private Const TIMER_EVENTI_MERCATI_SEC As Integer = 30
    ''' <summary>
    ''' TVM_FIRST is &amp;H1100, so this message is &amp;H112C. When sent with SendMessage, wParam
    ''' is the mask of styles to change and lParam carries their new values.
    ''' </summary>
    Private Const TVM_SETEXTENDEDSTYLE As Integer = &H1100 + 44
    ''' <summary>
    ''' Evaluates to &amp;H112D; sending it returns the tree view's current extended styles.
    ''' </summary>
    Private Const TVM_GETEXTENDEDSTYLE As Integer = &H1100 + 45
    ''' <summary>
    ''' Tree-view extended style that makes the control paint through an off-screen buffer, which
    ''' reduces flicker during redraws.
    ''' </summary>
    Private Const TVS_EX_DOUBLEBUFFER As Integer = &H4
    ''' <summary>
    ''' Using IntPtr for the handle, wParam, lParam and result keeps the signature matching the
    ''' native one in both 32-bit and 64-bit processes.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wp As IntPtr, ByVal lp As IntPtr) As IntPtr
    End Function


    Private m_listaidEventiCombo As List(Of String)
    Private m_fontRIS As Font
    Private m_fontPERC As Font
    Private m_fontBoldOverUnder As Font
    Private Const SECONDIEVIDENZIARIS As Integer = 5
    ''' <summary>
    ''' Declared WithEvents so the events it raises can be handled by methods of this form.
    ''' </summary>
    Private WithEvents m_ricevitoreris As cl_ricevitoreRIS
    Private m_pairEventCompetition As Dictionary(Of String, String)

    ' gestione Today's Card
    Private modotodays As Boolean
    ' in modo todays, contiene la collezione di competizioni
    ' e di eventi
    Private EventiInEventi As Dictionary(Of String, List(Of String))

    Private m_imax_radar As Integer ' al massimo VISUALIZZO TOT MIN di radar

    ' raggruppamento exact score
    Private CORRECT_SCORE_percent_MCATB1 As Decimal()
    Private CORRECT_SCORE_RISIMPATT As Integer()

    Private m_listaMarketTypesSel As List(Of String)


    ' PALINSESTO....
    Private PALI_imagelist As ImageList 'lista immagini del palinsesto
    Private PALI_nodesfound As List(Of TreeNode)
    Private PALI_nodesfoundindex As Integer
    Private PALI_totevtypes As Integer
    Private PALI_totevents As Integer
    Private PALI_totmarkets As Integer


    Private Const NUMEROCOLONNELVUNDEROVER As Integer = 9


    ' gestione colonne 1 e 2
    Private m_colore_testopunta As Color
    Private m_colore_testobanca As Color

    ' gestione preferiti....
    Private m_aggiornandoPreferiti As Boolean


    Private m_lvOverUnderClickEnabled As Boolean
    Private m_colonneRisultatiAttive As Boolean

    Private m_caricamento As Boolean

    Private colTimeWidth As Integer
    Private colRisWidth As Integer
    Private colTipsterWidth As Integer

    Private m_idsport As String ' sport del monitor

    Private m_COMPILANAZIONI As Boolean      ' C'è FLAG ?
    Private m_Detach_StartPosition As Point
    Private m_staccata As Boolean

    Private m_lastAggMercati As DateTime ' ultimo aggiornamento mercati
    Private m_nocheckListaNazioni As Boolean
    Private m_nocheckListaCompetizioni As Boolean
    Private m_scrivendomercati As Boolean ' blocca scrittura contemporanea

    '' COLONNE preferiti 
    Private Const COLONNAPREF_PAESE As Integer = 0
    Private Const COLONNAPREF_ORARIO As Integer = 1
    Private Const COLONNAPREF_EVENTO As Integer = 2
    Private Const COLONNAPREF_MERCATO As Integer = 3
    Private Const COLONNAPREF_COMPETIZIONE As Integer = 4
    Private Const COLONNAPREF_NOTE As Integer = 5

    Private Const SELECTORCFGSECT As String = "EventSelector"

    ' Colonne eventi TS
    Private Const COLEVENTINOME As Integer = 1
    Private Const COLEVENTIDATA As Integer = 2
    Private Const COLEVENTIRISULTATO As Integer = 3
    Private Const COLEVENTISTATO As Integer = 4
    Private Const COLEVENTITIPSTER As Integer = 5


    ''' <summary>
    ''' Zero-based column indexes 0 to 2 for the market list.
    ''' </summary>
    Private Const COLONNAMKTPULSANTE As Integer = 0
    Private Const COLONNAMKTSTATO As Integer = 1
    Private Const COLONNAMKTNOME As Integer = 2


    ' gestione array ordinamento LVEventi


End Class
