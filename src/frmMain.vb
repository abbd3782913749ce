' Declares the main form's controls and the private state fields the form's code works with. The
' class is Partial and marked DesignerGenerated, so this declaration merges with any other Partial
' frmMain declaration into one Form type, and the Windows Forms designer manages the control
' fields. Every control field is Friend WithEvents, which lets handlers bind through Handles
' clauses. A wininet.dll import exposes the Windows connected-state check. Plain fields hold
' flags, request counts, the last news identifier, the previous ESA client connection status and a
' list of balance rows.
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds non-visual components such as the timers and the image list, which are not child
    ''' controls and so are not disposed through the form's Controls collection.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the field is WithEvents, assigning a new instance detaches Handles-bound handlers
    ''' from the old control and attaches them to the new one. Replacing a control at run time
    ''' therefore keeps its event wiring, and the same holds for every WithEvents field below.
    ''' </summary>
    Friend WithEvents picLogoBT As System.Windows.Forms.PictureBox
    Friend WithEvents TSMI_News As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSDDB_Ripeti As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSCB_Ripetizioni As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_TT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSB_TT As System.Windows.Forms.ToolStripButton
    Friend WithEvents ChiudiTutteLeFinestreMercatoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_GraficoSaldo As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread. Its handlers can touch these
    ''' controls directly, but they block the interface while they run. The same applies to
    ''' Timer60sec and tmr1secSCT.
    ''' </summary>
    Friend WithEvents tmrPulitoreMercati As System.Windows.Forms.Timer
    Friend WithEvents ToolStripNews As System.Windows.Forms.ToolStrip
    Friend WithEvents TSL_Notizia As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSB_Notizia As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSL_News_Counter As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSDD_TipoStakePunta As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents StakePuntaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfittoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfittoTickToolStripMenuItemP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSDD_TipoStakeBanca As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents StakeBancaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResponsabilitàToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfittoTickToolStripMenuItemB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PayoutBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PayoutPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer60sec As System.Windows.Forms.Timer
    Friend WithEvents btnAccedi As System.Windows.Forms.Button
    Friend WithEvents TSMI_Preferiti As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSL_idutente As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TestConnessioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents YoutubeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AreaClientiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldoBancaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldoPuntaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BetfairChargesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_MM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AcquistoAbbonamentoRapidoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RinnovoAbbonamentoRapidoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogDebugToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmr1secSCT As System.Windows.Forms.Timer
    Friend WithEvents CancellaTuttiGliOrdiniSuiMercatiTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChatsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_MieiMercati As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' An ImageList stores all its images at one shared size and colour depth, so any image added
    ''' to it is scaled to that size.
    ''' </summary>
    Friend WithEvents ImlFlags As System.Windows.Forms.ImageList
    Friend WithEvents MonitorAPIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_MarketsProcessor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSSL_Processors As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ValoriMemTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutputStrategieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisabilitaTuttiISuoniTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSSL_Sounds As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SegnaliMenuTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatiLicenzaXTTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSB_CancNonAbbSel As System.Windows.Forms.ToolStripButton
    Friend WithEvents MercatiRecentiTSMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_TabelloneMercati As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSSL_Segnali As System.Windows.Forms.ToolStripStatusLabel

    'Rilevamento connessione internet

    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean


    'Ricevitore RIS


    Dim INACTIVITYMINUTES As Integer
    ''' <summary>
    ''' Dim at class level declares a Private field. This Boolean, like the other flags below it,
    ''' starts False until code sets it.
    ''' </summary>
    Dim m_almenounlogin As Boolean
    Private m_lettaconfig As Boolean
    ''' <summary>
    ''' Starts at DateTime.MinValue until assigned. Any elapsed-time calculation made before a value
    ''' is stored measures from that far-past date.
    ''' </summary>
    Private m_datamancanzaconnessione As DateTime
    Private m_appenariconnnesso As Boolean

    ''' <summary>
    ''' Both request figures start at 0, so they read 0 until a value is stored in them.
    ''' </summary>
    Private STAT_MaxRichiesteAlSecondo As Integer
    Private STAT_MaxRichiesteAlSecondoESA As Integer

    'News
    ''' <summary>
    ''' Starts at 0 until an identifier is stored.
    ''' </summary>
    Private m_NewsBarLastID As Long

    'Monito connessione eSA
    Private m_statoconnClientPrec As Betfair.ESAClient.Protocol.ConnectionStatus

    'Timer tmr1secSCT
    Private m_StatoUtente As Integer

    'Timer tmrheartbeat


    Private m_frmMSGSessione As frmMSG

    ''' <summary>
    ''' Declared without New, so the list is Nothing until an instance is assigned. Calling Add or
    ''' reading Count before then throws a NullReferenceException.
    ''' </summary>
    Private listaSaldo As List(Of rigaSaldo)

End Class
