' Sets up the traderscopio user control. After the designer setup it replaces the toolbar's race
' progress bar with a custom bar and fills combo boxes, images and tooltips. It then restores the
' saved scale and bet type from the INI file and, when the dark theme is on, recolours the
' control. It also gives starting values to the layout widths and the mouse slot fields.
Imports System.Drawing.Drawing2D
Imports Microsoft.Web.WebView2.Core
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Protocol
Imports System.ComponentModel
Imports System.Security.AccessControl


Partial Public Class ctlTraderscopio
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Gives the id of the attached market, or "0" when m_btmercato is Nothing, so callers get a
    ''' string in both cases.
    ''' </summary>
    Public ReadOnly Property idMercato As String
        Get
            If m_btmercato IsNot Nothing Then
                Return m_btmercato.idMercato
            End If
            Return CStr(0)
        End Get
    End Property

    Private WithEvents m_btmercato As clsBTMercato
    Public Sub New()
        ' modifica 3
        ' chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        'modifica 1
        InitializeGraphicsResources()

        '** modifica 4 *
        myToolstripPB = New BTToolStripProgressBar()


        'Aggiunge la progress bar gialla che stamo usando anche per il refresh

        'modifica 5
        m_TS_QuotaLeader = 1.01
        ' The custom bar goes in at the same index the designer bar had, which keeps the toolbar
        ' order. This needs TSPB_Race to be in ToolStrip1, because IndexOf returns -1 otherwise
        ' and RemoveAt then throws.
        Dim ix As Integer = ToolStrip1.Items.IndexOf(TSPB_Race)
        ToolStrip1.Items.RemoveAt(ix)
        ToolStrip1.Items.Insert(ix, myToolstripPB)

        TSL_RaceStatus.Font = m_font9bold


        'Preselelziona il tipo di scommessa
        TSCB_TipoScTraderscopio.SelectedIndex = 0
        'Preseleziona la scala del traderscopio 
        TSCB_ScalaTraderscopio.SelectedIndex = 0

        '' aggiunge lo scroll alla finestra traderscopio 04-05-2016
        PanelTraderscopio.AutoScroll = True
        PanelTraderscopio.VerticalScroll.Visible = True
        ' With no docking the picture box keeps its own size, so it can grow past the panel and
        ' AutoScroll can scroll it. A docked box would only be resized to fit the panel.
        PicTraderscopio.Dock = DockStyle.None

        TS_BTN_Cashout.ToolTipText = My.Resources.RisorseBT.Cash_out_totale

        TSB_CancellaSc.Image = My.Resources.RisorseBT._16_cancel
        TSB_ScommMulti.Image = My.Resources.RisorseBT._16_scomm_multi
        TSB_Dutching.Image = My.Resources.RisorseBT._16_Dutching

        TSB_CancellaSc.ToolTipText = My.Resources.RisorseBT.Cancella_scommesse_in_attesa
        'imposta il doubleBuffer su PicTraderscopio per evitare flickering
        PicTraderscopio.GetType().GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(PicTraderscopio, True, Nothing)

        TSB_Elimina.Image = My.Resources.RisorseBT._12_closebutton
        TSB_Up.Image = My.Resources.RisorseBT._12_up
        TSB_Down.Image = My.Resources.RisorseBT._12_down
        TSB_ApriFrmMkt.Image = My.Resources.RisorseBT._16_window
        TSL_InPlay.Image = My.Resources.RisorseBT._16_notinplay

        With CmbOrdinaTS
            .Items.Add(My.Resources.RisorseBT.Posizione_Betfair)
            .Items.Add(My.Resources.RisorseBT.Ultima_Quota_Scambiata)
            .Items.Add(My.Resources.RisorseBT.Volume_selezione)
            .Items.Add(My.Resources.RisorseBT.Opzioni_Colori_MiglioreQuotaLB)
            .Items.Add(My.Resources.RisorseBT.Opzioni_Colori_MiglioreQuotaLP)
            .SelectedIndex = 0
        End With

        With CmbCrescDecrescTS
            .Items.Add(My.Resources.RisorseBT.Ordinamento_Crescente)
            .Items.Add(My.Resources.RisorseBT.Ordinamento_Decrescente)
            .SelectedIndex = 0
        End With

        ' The saved choices override the index 0 set just above. If the key is missing, the
        ' default "0" selects the first item again.
        TSCB_ScalaTraderscopio.SelectedIndex = leggiChiaveINI(MKTCONFIGSECTION, "TraderscopeScale", "0")
        TSCB_TipoScTraderscopio.SelectedIndex = leggiChiaveINI(MKTCONFIGSECTION, "TraderscopeBet", "0")

        ' In dark theme the window frame is switched to dark mode and the child controls are
        ' recoloured. The leader button image is inverted so it still shows on a dark background.
        If GLOB_ISTEMASCURO Then
            UseImmersiveDarkMode(Me.Handle, True)
            ApplicaSchemaColori(Me, Me.Controls)
            TSB_Leader.Image = InvertImageColors(TSB_Leader.Image)
        End If
    End Sub

    ' inserita per evitare problemi di sicurezza
    Dim m_lastBtnCashOutAmount As Decimal = -10000000

    Dim m_MarketType As String = ""

    ''' <summary>
    ''' Each of these three starts at -1, which is not a valid slot index.
    ''' </summary>
    Dim m_TS_SlotOccupatoMouse As Integer = -1
    Dim m_TS_SlotVuotoMouse As Integer = -1
    Dim m_TS_IBTRMouse As Integer = -1
    Dim XCOLONNA_STRAT As Integer = 0
    Dim SPAZIOTITOLO As Integer = 0
    Dim LCOL3 As Integer = 0
    Dim SPAZIOVOLUME As Integer = 70
    Dim SPAZIOSEGNALI As Integer = 30
    Dim SPAZIOSTRAT As Integer = 110
    Dim m_altezzariga_ts As Integer = 36
    Dim m_TS_QuotaLeader As Decimal = 1.01

End Class
