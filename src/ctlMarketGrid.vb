Imports System.ComponentModel
Imports System.Diagnostics.Eventing
Imports System.Net.Mime.MediaTypeNames
Imports System.Reflection.Emit
Imports SyriRen.modStrategie

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ctlMarketGrid
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components is assigned only in InitializeComponent, so if that never ran, both this
            ' test and the graphics test in Finally see Nothing, and only the base Dispose does
            ' any work.
            If disposing AndAlso components IsNot Nothing Then
                ' The container owns MenuStrategie, which was created with it, so the context menu
                ' is disposed here along with any other component registered in it.
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base Dispose still runs if releasing the components throws.
            MyBase.Dispose(disposing)
            ' Graphics resources are released after the controls, only on an explicit Dispose while
            ' the component container exists (a finalizer pass, where disposing is False, skips them):
            ' under Mono the tool strip items still measure their text with these fonts while they
            ' are disposed.
            If disposing AndAlso components IsNot Nothing Then Me.DisposeGraphicsResources()
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlMarketGrid))
        Me.grid = New System.Windows.Forms.DataGridView()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSL_Sport = New System.Windows.Forms.ToolStripLabel()
        Me.TSB_ApriFrmMkt = New System.Windows.Forms.ToolStripButton()
        Me.TSL_InPlay = New System.Windows.Forms.ToolStripLabel()
        Me.TSL_TitoloMercato = New System.Windows.Forms.ToolStripLabel()
        Me.TSL_RaceStatus = New System.Windows.Forms.ToolStripLabel()
        Me.TSB_Elimina = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Down = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Up = New System.Windows.Forms.ToolStripButton()
        Me.TSL_Abbina = New System.Windows.Forms.ToolStripButton()
        Me.TSSEP_Proponi_Abb = New System.Windows.Forms.ToolStripSeparator()
        Me.TSL_Proponi = New System.Windows.Forms.ToolStripButton()
        Me.TSSEP_Proponi_Abb2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TS_BTN_Cashout = New System.Windows.Forms.ToolStripButton()
        Me.TSL_Volume = New System.Windows.Forms.ToolStripLabel()
        Me.TSB_CancellaSc = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Dutching = New System.Windows.Forms.ToolStripButton()
        Me.TSB_ScommMulti = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.TSL_StatusInPlay = New System.Windows.Forms.ToolStripLabel()
        Me.TSL_Book = New System.Windows.Forms.ToolStripLabel()
        Me.TSPB_Race = New System.Windows.Forms.ToolStripProgressBar()
        Me.TSL_PB = New System.Windows.Forms.ToolStripLabel()
        Me.MenuStrategie = New System.Windows.Forms.ContextMenuStrip(Me.components)
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'grid
        '
        Me.grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.grid, "grid")
        Me.grid.MultiSelect = False
        Me.grid.Name = "grid"
        Me.grid.ReadOnly = True
        Me.grid.RowHeadersVisible = False
        Me.grid.RowTemplate.Height = 25
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_Sport, Me.TSB_ApriFrmMkt, Me.TSL_InPlay, Me.TSL_TitoloMercato, Me.TSL_RaceStatus, Me.TSB_Elimina, Me.TSB_Down, Me.TSB_Up, Me.TSL_Abbina, Me.TSSEP_Proponi_Abb, Me.TSL_Proponi, Me.TSSEP_Proponi_Abb2, Me.TS_BTN_Cashout, Me.TSL_Volume, Me.TSB_CancellaSc, Me.TSB_Dutching, Me.TSB_ScommMulti})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'TSL_Sport
        '
        resources.ApplyResources(Me.TSL_Sport, "TSL_Sport")
        Me.TSL_Sport.Name = "TSL_Sport"
        '
        'TSB_ApriFrmMkt
        '
        Me.TSB_ApriFrmMkt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_ApriFrmMkt, "TSB_ApriFrmMkt")
        Me.TSB_ApriFrmMkt.Name = "TSB_ApriFrmMkt"
        '
        'TSL_InPlay
        '
        Me.TSL_InPlay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSL_InPlay.Name = "TSL_InPlay"
        resources.ApplyResources(Me.TSL_InPlay, "TSL_InPlay")
        '
        'TSL_TitoloMercato
        '
        Me.TSL_TitoloMercato.Name = "TSL_TitoloMercato"
        resources.ApplyResources(Me.TSL_TitoloMercato, "TSL_TitoloMercato")
        '
        'TSL_RaceStatus
        '
        Me.TSL_RaceStatus.Name = "TSL_RaceStatus"
        resources.ApplyResources(Me.TSL_RaceStatus, "TSL_RaceStatus")
        '
        'TSB_Elimina
        '
        Me.TSB_Elimina.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Elimina.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Elimina, "TSB_Elimina")
        Me.TSB_Elimina.Name = "TSB_Elimina"
        '
        'TSB_Down
        '
        Me.TSB_Down.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Down.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Down, "TSB_Down")
        Me.TSB_Down.Name = "TSB_Down"
        '
        'TSB_Up
        '
        Me.TSB_Up.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Up.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Up, "TSB_Up")
        Me.TSB_Up.Name = "TSB_Up"
        '
        'TSL_Abbina
        '
        Me.TSL_Abbina.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_Abbina.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.TSL_Abbina, "TSL_Abbina")
        Me.TSL_Abbina.Name = "TSL_Abbina"
        '
        'TSSEP_Proponi_Abb
        '
        Me.TSSEP_Proponi_Abb.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSSEP_Proponi_Abb.Name = "TSSEP_Proponi_Abb"
        resources.ApplyResources(Me.TSSEP_Proponi_Abb, "TSSEP_Proponi_Abb")
        '
        'TSL_Proponi
        '
        Me.TSL_Proponi.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_Proponi.Checked = True
        Me.TSL_Proponi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TSL_Proponi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.TSL_Proponi, "TSL_Proponi")
        Me.TSL_Proponi.Name = "TSL_Proponi"
        '
        'TSSEP_Proponi_Abb2
        '
        Me.TSSEP_Proponi_Abb2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSSEP_Proponi_Abb2.Name = "TSSEP_Proponi_Abb2"
        resources.ApplyResources(Me.TSSEP_Proponi_Abb2, "TSSEP_Proponi_Abb2")
        '
        'TS_BTN_Cashout
        '
        Me.TS_BTN_Cashout.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TS_BTN_Cashout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.TS_BTN_Cashout, "TS_BTN_Cashout")
        Me.TS_BTN_Cashout.Name = "TS_BTN_Cashout"
        '
        'TSL_Volume
        '
        Me.TSL_Volume.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_Volume.Name = "TSL_Volume"
        resources.ApplyResources(Me.TSL_Volume, "TSL_Volume")
        '
        'TSB_CancellaSc
        '
        Me.TSB_CancellaSc.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_CancellaSc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_CancellaSc, "TSB_CancellaSc")
        Me.TSB_CancellaSc.Name = "TSB_CancellaSc"
        '
        'TSB_Dutching
        '
        Me.TSB_Dutching.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_Dutching.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_Dutching, "TSB_Dutching")
        Me.TSB_Dutching.Name = "TSB_Dutching"
        '
        'TSB_ScommMulti
        '
        Me.TSB_ScommMulti.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSB_ScommMulti.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.TSB_ScommMulti, "TSB_ScommMulti")
        Me.TSB_ScommMulti.Name = "TSB_ScommMulti"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_StatusInPlay, Me.TSL_Book, Me.TSPB_Race, Me.TSL_PB})
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.Name = "ToolStrip2"
        '
        'TSL_StatusInPlay
        '
        Me.TSL_StatusInPlay.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        resources.ApplyResources(Me.TSL_StatusInPlay, "TSL_StatusInPlay")
        Me.TSL_StatusInPlay.Name = "TSL_StatusInPlay"
        '
        'TSL_Book
        '
        resources.ApplyResources(Me.TSL_Book, "TSL_Book")
        Me.TSL_Book.Name = "TSL_Book"
        '
        'TSPB_Race
        '
        Me.TSPB_Race.ForeColor = System.Drawing.Color.YellowGreen
        Me.TSPB_Race.Name = "TSPB_Race"
        resources.ApplyResources(Me.TSPB_Race, "TSPB_Race")
        Me.TSPB_Race.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'TSL_PB
        '
        Me.TSL_PB.Name = "TSL_PB"
        resources.ApplyResources(Me.TSL_PB, "TSL_PB")
        '
        'MenuStrategie
        '
        Me.MenuStrategie.Name = "MenuStrategie"
        resources.ApplyResources(Me.MenuStrategie, "MenuStrategie")
        '
        'ctlMarketGrid
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grid)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "ctlMarketGrid"
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' InitializeComponent makes the grid read-only, with single selection, no row headers and
    ''' 25-pixel rows; being WithEvents lets handlers bind to it with Handles clauses.
    ''' </summary>
    Friend WithEvents grid As DataGridView
    ''' <summary>
    ''' Right-aligned items are laid out from the right edge in collection order, so TSB_Elimina
    ''' sits rightmost and TSB_ScommMulti sits nearest the left-aligned labels TSL_Sport through
    ''' TSL_RaceStatus.
    ''' </summary>
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents TSL_TitoloMercato As ToolStripLabel
    Friend WithEvents TSL_RaceStatus As ToolStripLabel
    Friend WithEvents TSSEP_Proponi_Abb As ToolStripSeparator
    Friend WithEvents TSL_Abbina As ToolStripButton
    ''' <summary>
    ''' Both Checked and CheckState start set, so code reading either property sees it switched on
    ''' until something changes it.
    ''' </summary>
    Friend WithEvents TSL_Proponi As ToolStripButton
    Friend WithEvents TSL_Sport As ToolStripLabel
    Friend WithEvents TSL_Volume As ToolStripLabel
    Friend WithEvents TSSEP_Proponi_Abb2 As ToolStripSeparator
    Friend WithEvents TSB_Elimina As ToolStripButton
    ''' <summary>
    ''' Holds TSL_StatusInPlay, TSL_Book, TSPB_Race and TSL_PB; only TSL_StatusInPlay is
    ''' right-aligned, and the other three line up from the left.
    ''' </summary>
    Friend WithEvents ToolStrip2 As ToolStrip
    Friend WithEvents TSL_StatusInPlay As ToolStripLabel
    Friend WithEvents TSL_Book As ToolStripLabel
    Friend WithEvents TSB_Down As ToolStripButton
    Friend WithEvents TSB_Up As ToolStripButton
    Friend WithEvents TSB_ApriFrmMkt As ToolStripButton
    ''' <summary>
    ''' Uses the Continuous style with a YellowGreen fore color; its remaining layout values come
    ''' from the resource file.
    ''' </summary>
    Friend WithEvents TSPB_Race As ToolStripProgressBar
    Friend WithEvents TSL_PB As ToolStripLabel
    Friend WithEvents TSL_InPlay As ToolStripLabel
    Friend WithEvents TS_BTN_Cashout As ToolStripButton
    Friend WithEvents TSB_CancellaSc As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Created with the components container as owner, so its lifetime is tied to the container
    ''' released in the Dispose override.
    ''' </summary>
    Friend WithEvents MenuStrategie As ContextMenuStrip
    Friend WithEvents TSB_Dutching As ToolStripButton
    Friend WithEvents TSB_ScommMulti As ToolStripButton

    Dim ibtr_cliccato_Strategia As Integer
    Dim myToolstripPB As BTToolStripProgressBar



    ''' <summary>
    ''' Both flags start as False until set elsewhere.
    ''' </summary>
    Private m_modotabellone As Boolean
    Private m_hidelosers As Boolean

    Public altezzaControllo As Integer
    Public larghezza As Integer

    'variabili ad uso delle procedure cell_mouser e grid_mousec IN CICLO
    Private m_grid_mouser As Integer        'contiene la riga
    Private m_grid_mousec As Integer        'contiene la colonna

    ''' <summary>
    ''' Being WithEvents, assigning another market moves the Handles-bound handlers to the new
    ''' object and detaches them from the old one.
    ''' </summary>
    Private WithEvents m_mercato_book As clsBTMercato


    'costanti colonne griglia BOOK
    Const COLONNA_SELEZ = 0
    Const COLONNA_VINCITA_POT = 1
    Const COLONNA_BOOK_PRIMAPUNTA = 2 'prima banca mob 2 prima punta fisso: num è 3 per case 1 viceversa 


    'siccome nella colonna strategie verranno inseriti i clsc_pulsanteordine, bisogna specificare
    'quante colonne (di ordine) iserire (per ora 5), bisogna capare quanto grande verrà la cella



    Private Const NROCOLORDINI = 5


    'colors
    Private m_font8Bold As Font
    ''' <summary>
    ''' These fonts and pens are not registered in the components container, so disposing the
    ''' container does not release them.
    ''' </summary>
    Private m_font9Bold As Font
    Private m_font9 As Font
    Private m_font7bold As Font
    Private m_pennaevid As Pen


    Private m_pennaBlueSp2 As Pen
    Private m_pennaWhiteSp2 As Pen

    'visualizzazione book mercato
    Private m_BlinkaGriglia() As Boolean
    Private m_BlinkaGrigliaLATO() As modStrategie.STRTG_tipoLato
    Private m_BlinkaGrigliaBrush() As Brush

    Private XdaDX_ScNA As Integer 'x della scomm non abbinata, calcolata dal fondo del controllo
    Private XdaDX_ScPA As Integer 'x della scomm parzialmente abbinata
    Private XdaDX_ScTA As Integer 'x della scomm totalmente abbinata
    Private Const POSYRETTSCOMM = 2
    Private Const ALTRETTANGOLISCOMM = 9
    Private Const SPAZIOX = 4
    Private Const LATOPULS = 18
    Private Const BORDO = 1

End Class
