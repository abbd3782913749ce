Imports System.ComponentModel
Imports SyriRen.BTEvents
Imports Betfair.ESAClient.Protocol
Imports Newtonsoft.Json.Linq

Imports ScottPlot

Imports System.Security
Imports System.Net.Sockets

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlTraderscopio
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' InitializeComponent always assigns components, so this guard only fails if Dispose
            ' runs before it. In that case ReleaseGraphicsResources is skipped as well.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally makes the base Dispose run even when releasing the components throws.
            MyBase.Dispose(disposing)
            ' Graphics resources are released after the controls, and only on the disposing path,
            ' never during finalization: under Mono the tool strip items still measure their text
            ' with these fonts while they are disposed.
            If disposing AndAlso components IsNot Nothing Then ReleaseGraphicsResources()
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ' NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    ' Può essere modificata in Progettazione Windows Form.  
    ' Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(ctlTraderscopio))
        PanelTraderscopio = New Panel
        PicTraderscopio = New PictureBox
        ToolStrip1 = New ToolStrip
        TSLTimer = New ToolStripLabel
        TSL_Book = New ToolStripLabel
        TS_Sep = New ToolStripSeparator
        TSL_RaceStatus = New ToolStripLabel
        TS_Sep_RaceStatus = New ToolStripSeparator
        TSPB_Race = New ToolStripProgressBar
        TSL_PB = New ToolStripLabel
        TSSEP_PB = New ToolStripSeparator
        TSL_Traderscopio_tabellone = New ToolStripLabel
        ToolStrip_Traderscopio = New ToolStrip
        TSL_Sport = New ToolStripLabel
        TSB_ApriFrmMkt = New ToolStripButton
        TSL_InPlay = New ToolStripLabel
        TSCB_TipoScTraderscopio = New ToolStripComboBox
        TSCB_ScalaTraderscopio = New ToolStripComboBox
        ToolStripSeparator7 = New ToolStripSeparator
        TSB_Percent = New ToolStripButton
        TSB_MQP = New ToolStripButton
        TSB_MQB = New ToolStripButton
        TSB_Invert = New ToolStripButton
        TSB_Leader = New ToolStripButton
        ToolStripSeparator6 = New ToolStripSeparator
        CmbOrdinaTS = New ToolStripComboBox
        CmbCrescDecrescTS = New ToolStripComboBox
        ToolStripSeparator9 = New ToolStripSeparator
        TSB_Markers = New ToolStripButton
        ToolStripSeparator8 = New ToolStripSeparator
        TSB_Elimina = New ToolStripButton
        TSB_ScommMulti = New ToolStripButton
        TSB_Dutching = New ToolStripButton
        TSB_CancellaSc = New ToolStripButton
        TS_BTN_Cashout = New ToolStripButton
        TSL_Traderscopio = New ToolStripLabel
        TSB_Down = New ToolStripButton
        TSB_Up = New ToolStripButton
        MenuStrategie = New ContextMenuStrip(components)
        PanelTraderscopio.SuspendLayout()
        CType(PicTraderscopio, ComponentModel.ISupportInitialize).BeginInit()
        ToolStrip1.SuspendLayout()
        ToolStrip_Traderscopio.SuspendLayout()
        SuspendLayout()
        ' 
        ' PanelTraderscopio
        ' 
        resources.ApplyResources(PanelTraderscopio, "PanelTraderscopio")
        PanelTraderscopio.BackColor = Color.White
        PanelTraderscopio.Controls.Add(PicTraderscopio)
        PanelTraderscopio.Controls.Add(ToolStrip1)
        PanelTraderscopio.Controls.Add(ToolStrip_Traderscopio)
        PanelTraderscopio.Name = "PanelTraderscopio"
        ' 
        ' PicTraderscopio
        ' 
        resources.ApplyResources(PicTraderscopio, "PicTraderscopio")
        PicTraderscopio.Name = "PicTraderscopio"
        PicTraderscopio.TabStop = False
        ' 
        ' ToolStrip1
        ' 
        resources.ApplyResources(ToolStrip1, "ToolStrip1")
        ToolStrip1.GripStyle = ToolStripGripStyle.Hidden
        ToolStrip1.Items.AddRange(New ToolStripItem() {TSLTimer, TSL_Book, TS_Sep, TSL_RaceStatus, TS_Sep_RaceStatus, TSPB_Race, TSL_PB, TSSEP_PB, TSL_Traderscopio_tabellone})
        ToolStrip1.Name = "ToolStrip1"
        ' 
        ' TSLTimer
        ' 
        TSLTimer.Alignment = ToolStripItemAlignment.Right
        TSLTimer.Name = "TSLTimer"
        resources.ApplyResources(TSLTimer, "TSLTimer")
        ' 
        ' TSL_Book
        ' 
        TSL_Book.Name = "TSL_Book"
        resources.ApplyResources(TSL_Book, "TSL_Book")
        ' 
        ' TS_Sep
        ' 
        TS_Sep.Name = "TS_Sep"
        resources.ApplyResources(TS_Sep, "TS_Sep")
        ' 
        ' TSL_RaceStatus
        ' 
        TSL_RaceStatus.Name = "TSL_RaceStatus"
        resources.ApplyResources(TSL_RaceStatus, "TSL_RaceStatus")
        ' 
        ' TS_Sep_RaceStatus
        ' 
        TS_Sep_RaceStatus.Name = "TS_Sep_RaceStatus"
        resources.ApplyResources(TS_Sep_RaceStatus, "TS_Sep_RaceStatus")
        ' 
        ' TSPB_Race
        ' 
        TSPB_Race.Name = "TSPB_Race"
        resources.ApplyResources(TSPB_Race, "TSPB_Race")
        ' 
        ' TSL_PB
        ' 
        TSL_PB.Name = "TSL_PB"
        resources.ApplyResources(TSL_PB, "TSL_PB")
        ' 
        ' TSSEP_PB
        ' 
        TSSEP_PB.Name = "TSSEP_PB"
        resources.ApplyResources(TSSEP_PB, "TSSEP_PB")
        ' 
        ' TSL_Traderscopio_tabellone
        ' 
        TSL_Traderscopio_tabellone.Name = "TSL_Traderscopio_tabellone"
        resources.ApplyResources(TSL_Traderscopio_tabellone, "TSL_Traderscopio_tabellone")
        ' 
        ' ToolStrip_Traderscopio
        ' 
        ToolStrip_Traderscopio.GripStyle = ToolStripGripStyle.Hidden
        ToolStrip_Traderscopio.Items.AddRange(New ToolStripItem() {TSL_Sport, TSB_ApriFrmMkt, TSL_InPlay, TSCB_TipoScTraderscopio, TSCB_ScalaTraderscopio, ToolStripSeparator7, TSB_Percent, TSB_MQP, TSB_MQB, TSB_Invert, TSB_Leader, ToolStripSeparator6, CmbOrdinaTS, CmbCrescDecrescTS, ToolStripSeparator9, TSB_Markers, ToolStripSeparator8, TSB_Elimina, TSB_ScommMulti, TSB_Dutching, TSB_CancellaSc, TS_BTN_Cashout, TSL_Traderscopio, TSB_Down, TSB_Up})
        resources.ApplyResources(ToolStrip_Traderscopio, "ToolStrip_Traderscopio")
        ToolStrip_Traderscopio.Name = "ToolStrip_Traderscopio"
        ' 
        ' TSL_Sport
        ' 
        TSL_Sport.DisplayStyle = ToolStripItemDisplayStyle.Image
        TSL_Sport.Name = "TSL_Sport"
        resources.ApplyResources(TSL_Sport, "TSL_Sport")
        ' 
        ' TSB_ApriFrmMkt
        ' 
        TSB_ApriFrmMkt.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_ApriFrmMkt, "TSB_ApriFrmMkt")
        TSB_ApriFrmMkt.Name = "TSB_ApriFrmMkt"
        ' 
        ' TSL_InPlay
        ' 
        TSL_InPlay.Name = "TSL_InPlay"
        resources.ApplyResources(TSL_InPlay, "TSL_InPlay")
        ' 
        ' TSCB_TipoScTraderscopio
        ' 
        TSCB_TipoScTraderscopio.DropDownStyle = ComboBoxStyle.DropDownList
        TSCB_TipoScTraderscopio.Items.AddRange(New Object() {resources.GetString("TSCB_TipoScTraderscopio.Items"), resources.GetString("TSCB_TipoScTraderscopio.Items1"), resources.GetString("TSCB_TipoScTraderscopio.Items2")})
        TSCB_TipoScTraderscopio.Name = "TSCB_TipoScTraderscopio"
        resources.ApplyResources(TSCB_TipoScTraderscopio, "TSCB_TipoScTraderscopio")
        ' 
        ' TSCB_ScalaTraderscopio
        ' 
        TSCB_ScalaTraderscopio.DropDownStyle = ComboBoxStyle.DropDownList
        TSCB_ScalaTraderscopio.Items.AddRange(New Object() {resources.GetString("TSCB_ScalaTraderscopio.Items"), resources.GetString("TSCB_ScalaTraderscopio.Items1")})
        TSCB_ScalaTraderscopio.Name = "TSCB_ScalaTraderscopio"
        resources.ApplyResources(TSCB_ScalaTraderscopio, "TSCB_ScalaTraderscopio")
        ' 
        ' ToolStripSeparator7
        ' 
        ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(ToolStripSeparator7, "ToolStripSeparator7")
        ' 
        ' TSB_Percent
        ' 
        TSB_Percent.CheckOnClick = True
        TSB_Percent.DisplayStyle = ToolStripItemDisplayStyle.Text
        resources.ApplyResources(TSB_Percent, "TSB_Percent")
        TSB_Percent.Name = "TSB_Percent"
        ' 
        ' TSB_MQP
        ' 
        TSB_MQP.CheckOnClick = True
        TSB_MQP.DisplayStyle = ToolStripItemDisplayStyle.Text
        resources.ApplyResources(TSB_MQP, "TSB_MQP")
        TSB_MQP.Name = "TSB_MQP"
        ' 
        ' TSB_MQB
        ' 
        TSB_MQB.CheckOnClick = True
        TSB_MQB.DisplayStyle = ToolStripItemDisplayStyle.Text
        resources.ApplyResources(TSB_MQB, "TSB_MQB")
        TSB_MQB.Name = "TSB_MQB"
        ' 
        ' TSB_Invert
        ' 
        TSB_Invert.CheckOnClick = True
        TSB_Invert.DisplayStyle = ToolStripItemDisplayStyle.Text
        resources.ApplyResources(TSB_Invert, "TSB_Invert")
        TSB_Invert.Name = "TSB_Invert"
        ' 
        ' TSB_Leader
        ' 
        TSB_Leader.CheckOnClick = True
        TSB_Leader.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_Leader, "TSB_Leader")
        TSB_Leader.Name = "TSB_Leader"
        ' 
        ' ToolStripSeparator6
        ' 
        ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(ToolStripSeparator6, "ToolStripSeparator6")
        ' 
        ' CmbOrdinaTS
        ' 
        CmbOrdinaTS.DropDownStyle = ComboBoxStyle.DropDownList
        CmbOrdinaTS.Name = "CmbOrdinaTS"
        resources.ApplyResources(CmbOrdinaTS, "CmbOrdinaTS")
        ' 
        ' CmbCrescDecrescTS
        ' 
        CmbCrescDecrescTS.DropDownStyle = ComboBoxStyle.DropDownList
        CmbCrescDecrescTS.Name = "CmbCrescDecrescTS"
        resources.ApplyResources(CmbCrescDecrescTS, "CmbCrescDecrescTS")
        ' 
        ' ToolStripSeparator9
        ' 
        ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(ToolStripSeparator9, "ToolStripSeparator9")
        ' 
        ' TSB_Markers
        ' 
        TSB_Markers.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_Markers, "TSB_Markers")
        TSB_Markers.Name = "TSB_Markers"
        ' 
        ' ToolStripSeparator8
        ' 
        ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(ToolStripSeparator8, "ToolStripSeparator8")
        ' 
        ' TSB_Elimina
        ' 
        TSB_Elimina.Alignment = ToolStripItemAlignment.Right
        TSB_Elimina.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_Elimina, "TSB_Elimina")
        TSB_Elimina.Name = "TSB_Elimina"
        ' 
        ' TSB_ScommMulti
        ' 
        TSB_ScommMulti.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_ScommMulti, "TSB_ScommMulti")
        TSB_ScommMulti.Name = "TSB_ScommMulti"
        ' 
        ' TSB_Dutching
        ' 
        TSB_Dutching.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_Dutching, "TSB_Dutching")
        TSB_Dutching.Name = "TSB_Dutching"
        ' 
        ' TSB_CancellaSc
        ' 
        TSB_CancellaSc.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_CancellaSc, "TSB_CancellaSc")
        TSB_CancellaSc.Name = "TSB_CancellaSc"
        ' 
        ' TS_BTN_Cashout
        ' 
        TS_BTN_Cashout.DisplayStyle = ToolStripItemDisplayStyle.Text
        resources.ApplyResources(TS_BTN_Cashout, "TS_BTN_Cashout")
        TS_BTN_Cashout.Name = "TS_BTN_Cashout"
        ' 
        ' TSL_Traderscopio
        ' 
        resources.ApplyResources(TSL_Traderscopio, "TSL_Traderscopio")
        TSL_Traderscopio.Name = "TSL_Traderscopio"
        ' 
        ' TSB_Down
        ' 
        TSB_Down.Alignment = ToolStripItemAlignment.Right
        TSB_Down.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_Down, "TSB_Down")
        TSB_Down.Name = "TSB_Down"
        ' 
        ' TSB_Up
        ' 
        TSB_Up.Alignment = ToolStripItemAlignment.Right
        TSB_Up.DisplayStyle = ToolStripItemDisplayStyle.Image
        resources.ApplyResources(TSB_Up, "TSB_Up")
        TSB_Up.Name = "TSB_Up"
        ' 
        ' MenuStrategie
        ' 
        MenuStrategie.Name = "MenuStrategie"
        resources.ApplyResources(MenuStrategie, "MenuStrategie")
        ' 
        ' ctlTraderscopio
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(PanelTraderscopio)
        DoubleBuffered = True
        Name = "ctlTraderscopio"
        PanelTraderscopio.ResumeLayout(False)
        PanelTraderscopio.PerformLayout()
        CType(PicTraderscopio, ComponentModel.ISupportInitialize).EndInit()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ToolStrip_Traderscopio.ResumeLayout(False)
        ToolStrip_Traderscopio.PerformLayout()
        ResumeLayout(False)
    End Sub
    ''' <summary>
    ''' The resource file keys are these control names plus "$this". Renaming a control here without
    ''' renaming its resource entries leaves its text, images and layout unapplied, and breaks any
    ''' Handles clause that names it.
    ''' </summary>
    Friend WithEvents PanelTraderscopio As Panel
    Friend WithEvents PicTraderscopio As PictureBox
    Friend WithEvents ToolStrip_Traderscopio As ToolStrip
    Friend WithEvents TSCB_TipoScTraderscopio As ToolStripComboBox
    Friend WithEvents TSCB_ScalaTraderscopio As ToolStripComboBox
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents TSB_Percent As ToolStripButton
    Friend WithEvents TSB_MQP As ToolStripButton
    Friend WithEvents TSB_MQB As ToolStripButton
    Friend WithEvents TSB_Invert As ToolStripButton
    Friend WithEvents TSB_Leader As ToolStripButton
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents CmbOrdinaTS As ToolStripComboBox
    Friend WithEvents CmbCrescDecrescTS As ToolStripComboBox
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents TSB_Markers As ToolStripButton
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents TSL_Traderscopio As ToolStripLabel
    Friend WithEvents TSB_Down As ToolStripButton
    Friend WithEvents TSB_Up As ToolStripButton
    Friend WithEvents TSL_InPlay As ToolStripLabel
    Friend WithEvents TSB_Elimina As ToolStripButton
    Friend WithEvents TSL_Sport As ToolStripLabel
    Friend WithEvents TSB_ApriFrmMkt As ToolStripButton
    Friend WithEvents TS_BTN_Cashout As ToolStripButton
    Friend WithEvents TSB_ScommMulti As ToolStripButton
    Friend WithEvents TSB_Dutching As ToolStripButton
    Friend WithEvents TSB_CancellaSc As ToolStripButton
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSLTimer As ToolStripLabel
    Friend WithEvents TSL_Book As ToolStripLabel
    Friend WithEvents TSL_Traderscopio_tabellone As ToolStripLabel
    Friend WithEvents TS_Sep As ToolStripSeparator
    Friend WithEvents TSPB_Race As ToolStripProgressBar
    Friend WithEvents TSL_PB As ToolStripLabel
    Friend WithEvents TSL_RaceStatus As ToolStripLabel
    Friend WithEvents TS_Sep_RaceStatus As ToolStripSeparator
    Friend WithEvents TSSEP_PB As ToolStripSeparator
    Friend WithEvents MenuStrategie As ContextMenuStrip

    ''' <summary>
    ''' This is a separate field from the designer's TSPB_Race, which is declared above.
    ''' </summary>
    Private myToolstripPB As BTToolStripProgressBar

#Region "DichiarazioneVariabili"

    Private m_runnersinordine() As Integer
    Private m_numero_runners_AWLP As Integer
    ' Variabile per mantenere il valore dell'ultimo cashout acceso

    Public altezzacontrollo As Integer
    Private m_segnale_presente_punta() As Boolean
    Private m_segnale_presente_banca() As Boolean
    Private datievento As clGaglEventoCalcio

    Private m_numero_runners As Integer


    Private m_font7small As Font
    Private m_font7bold As Font
    Private m_font8regular As Font
    Private m_font8bold As Font
    Private m_font9regular As Font
    Private m_font9bold As Font
    Private m_font10bold As Font
    Private m_font11bold As Font

    Private m_modotabellone As Boolean

#End Region


#Region "scommessa"

    Private m_zonatrading As Boolean

    Private ibtr_cliccato_Strategia As Integer

    Const SPAZIOX_STRAT As Integer = 4
    Const BORDO_STRAT As Integer = 1
    Private BORDOY_STRAT As Integer
    Const BORDO As Integer = 5
    Const SPAZIOSUP As Integer = 20
    Const SPAZIOSCROLLBARS As Integer = 20
    'altezza restante per 5 colonne

    'mantiene i runners organizzati secondo le quote presenti nel book

    Private m_listaIdB1TS As List(Of Integer)


#End Region

    Private m_rigamouse_traderscopio As Integer
    Private m_penna_quote_traderscopio As Pen
    Private m_penna_quote_traderscopio_sel As Pen
    Private m_pennatraguardoTS As Pen
    Private m_pennaTSIstVol As Pen
    Private m_pennaTSMIgliorePunta As Pen
    Private m_pennaTSMIglioreBanca As Pen


    Private m_TS_listaRectScommesse As List(Of clTS_ordinetraderscopio)

End Class
