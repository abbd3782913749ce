' Holds the application's shared option state: the global options object, default column order,
' the INI/DB section names, the selection colour lookup and a set of shortcut tag identifiers. It
' also defines two colour themes, a dark one and one that follows the Windows system colours, and
' a selected-theme reference that the two apply routines read. ApplicaSchemaColori walks a control
' collection and hands each item to ApplicaSchemaColoriAControllo, which picks colours by control
' type and recurses into menus, tool strips and plain containers. Both routines do nothing until
' temaSelezionato is set, so the theme must be chosen before forms are coloured.
Option Explicit On
Option Infer On

Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates

Partial Public Module modOpzioni

    ''' <summary>
    ''' Shared options instance; GetColoreSelezione reads its Colori.ColoriSel array, so it must be
    ''' assigned before any selection colour is asked for.
    ''' </summary>
    Public BTOptions As SetOpzioni
    ''' <summary>
    ''' Comma-separated default order of column keys; a consumer has to split on commas, so a key
    ''' must never contain one.
    ''' </summary>
    Public Const DEFAULTCOLSELORDER As String = "EventName,StartTime,Score,MatchTime,Live,BT,OrdA,OrdP,OrdE,PL,VolAbb,Liq,NroSel,SF,QP,QB,PercBookP,PercBookB"
    'dimensione vettore colori selezioni
    Public Const NUMEROCOLORI As Integer = 45
    Public Const TIMEOUT_BFACCOUNT As Integer = 12
    Public Const TIMEOUT_BTREG As Integer = 12

    'costante tempo secondi che indica il minimo di attesa prima che un evento viene "morto" se lo stream si ferma
    'dopo questo tempo, e senza avere mai ricevuto MOK (market opened) don't wait ammazzo l'evento per far capire maggiormente all'utente che lo stream è morto
    '################################# attenzione tenere questa cifra alta a prova di eventi lenti rispetto alla ricezione del primo marketdefinition########################
    Public Const TEMPOSECMINAGGRIS As Integer = 10

    'sezioni nel fil .INI/DB
    Public Const OPTSectUI As String = "UI"
    Public Const OPTSectTRADING As String = "Trading"
    Public Const OPTSectGENERAL As String = "General"
    Public Const OPTSectTIMEBAR As String = "Timebar"
    Public Const OPTSectLADDER As String = "Ladder"
    Public Const OPTSectGRID As String = "Grid"
    Public Const OPTSectBETFAIR As String = "BetFair"
    Public Const OPTSectSOUNDS As String = "Sounds"
    Public Const OPTSectCOLORS As String = "Colors"
    Public Const OPTSectLIVERESULTS As String = "LiveResults"
    Public Const OPTSectBETFAIRBOOK As String = "BetfairBook"
    Public Const OPTSectBETFAIRACCOUNT As String = "BetfairAccount"
    Public Const OPTSectCASHOUT As String = "Cashout"
    Public Const OPTSectCHARTS As String = "Charts"
    Public Const OPTSectDUTCHING As String = "Dutching"
    Public Const OPTSectRACETIMES As String = "RaceTimes"
    Public Const OPTSectMKTWINDOW As String = "MktWindow"
    Public Const OPTSectTOPMOSTFORMS As String = "TopMostForms"
    Public Const OPTSectSEGNALI As String = "Signals"

    ''' <summary>
    ''' Both apply routines exit at once while this is Nothing. Assigning a theme does not recolour
    ''' forms that are already open; the apply routines must be run again.
    ''' </summary>
    Public temaSelezionato As clSchemaColori  'valori correntemente in vigore

    ''' <summary>
    ''' Dark palette built mostly from fixed grey RGB values. Inside the With initializer,
    ''' .listviewTesto refers to the object being built. The brush is therefore made from the colour
    ''' assigned a few lines earlier, so listviewTestoBrush must stay below listviewTesto, or it
    ''' would take an empty Color. The SolidBrush and Pen objects created here live as long as the
    ''' module.
    ''' </summary>
    Public temaScuro As New clSchemaColori With {
        .txtboxFG = Color.White,
        .txtboxBG = Color.FromArgb(88, 88, 88),
        .buttonBG = Color.FromArgb(88, 88, 88),
        .buttonFG = Color.WhiteSmoke,
        .buttonBGchecked = Color.Gray,
        .genericBG = Color.FromArgb(100, 100, 100),
        .genericFG = Color.FromArgb(252, 252, 252),
        .genericDisabledFG = Color.LightGray,
        .genericDisabledFGBrush = Brushes.LightGray,
        .comboBG = Color.FromArgb(100, 100, 100),
        .comboFG = Color.FromArgb(252, 252, 252),
        .labelBG = Color.FromArgb(100, 100, 100),
        .labelFG = Color.FromArgb(252, 252, 252),
        .listvwdarkerBG = Color.FromArgb(85, 85, 85),
        .listvwlighterBG = Color.FromArgb(130, 130, 130),
        .listvwdisabledBG = Color.FromArgb(100, 100, 100),
        .UpDownBG = Color.FromArgb(150, 150, 150),
        .listvwSfondo = Color.FromArgb(100, 100, 100),
        .listviewSfondoIntestazione = Color.FromArgb(75, 75, 75),
        .listviewTesto = Color.FromArgb(252, 252, 252),
        .listviewTestoGrayed = Color.LightGray,
        .listviewTestoBrush = New SolidBrush(.listviewTesto),
        .DatagridCellBG = Color.FromArgb(133, 133, 133),
        .DatagridCellFG = Color.FromArgb(250, 250, 250),
        .SfondoCelleLadder = Color.FromArgb(133, 133, 133),
        .SfondoGraficoladder = Brushes.DarkGray,
        .testoLVblu = Color.LightBlue,
        .testoLVrosso = Color.FromArgb(255, 165, 165),
        .testoLVrossoScuro = Color.FromArgb(225, 125, 125),
        .testoLVverde = Color.LightGreen,
        .listvwPrecCOBG = Color.FromArgb(100, 100, 120),
        .treeviewBG = Color.FromArgb(100, 100, 100),
        .treeviewFG = Color.White,
        .StatusStripBG = Color.FromArgb(80, 80, 80),
        .TabControlBG = New SolidBrush(Color.FromArgb(70, 70, 70)),
        .TabControlBGSel = New SolidBrush(Color.FromArgb(130, 130, 130)),
        .tabPagesBG = Color.FromArgb(100, 100, 100),
        .menuItemBG = Color.FromArgb(100, 100, 100),
        .menuItemFG = Color.FromArgb(253, 253, 253),
        .menuitemFGDisabled = New SolidBrush(Color.FromArgb(160, 160, 160)),
        .menuItemSeparator = Pens.LightGray,
        .pennaGriglia = New Pen(Color.FromArgb(70, 70, 70), 1.0F)
    }

    ''' <summary>
    ''' Light palette mostly tied to SystemColors and SystemBrushes, so it follows the user's
    ''' Windows colour settings. Buttons get a transparent background, so the parent's colour shows
    ''' through.
    ''' </summary>
    Public temaStandard As New clSchemaColori With {
        .txtboxFG = SystemColors.WindowText,
        .txtboxBG = SystemColors.Window,
        .buttonBG = Color.FromKnownColor(KnownColor.Transparent),
        .buttonBGchecked = Color.LightCyan,
        .buttonFG = SystemColors.WindowText,
        .genericBG = SystemColors.Control,
        .genericFG = Color.Black,
        .genericDisabledFG = Color.DarkGray,
        .genericDisabledFGBrush = Brushes.DarkGray,
        .comboBG = Color.White,
        .comboFG = Color.Black,
        .labelBG = SystemColors.Control,
        .labelFG = SystemColors.ControlText,
        .listvwdarkerBG = Color.WhiteSmoke,
        .listvwlighterBG = Color.Honeydew,
        .listvwdisabledBG = Color.LightGray,
        .UpDownBG = SystemColors.Window,
        .listvwSfondo = SystemColors.Window,
        .listviewSfondoIntestazione = Color.FromArgb(240, 240, 240),
        .listviewTesto = SystemColors.WindowText,
        .listviewTestoGrayed = SystemColors.GrayText,
        .listviewTestoBrush = SystemBrushes.WindowText,
        .DatagridCellBG = SystemColors.Window,
        .DatagridCellFG = SystemColors.WindowText,
        .SfondoCelleLadder = Color.White,
        .SfondoGraficoladder = Brushes.WhiteSmoke,
        .testoLVblu = Color.DarkBlue,
        .testoLVrosso = Color.Red,
        .testoLVrossoScuro = Color.DarkRed,
        .testoLVverde = Color.Green,
        .listvwPrecCOBG = Color.Gainsboro,
        .treeviewBG = Color.White,
        .treeviewFG = Color.Black,
        .StatusStripBG = SystemColors.Control,
        .TabControlBG = SystemBrushes.Control,
        .TabControlBGSel = SystemBrushes.ControlLightLight,
        .tabPagesBG = SystemColors.ControlLight,
        .menuItemBG = SystemColors.Control,
        .menuItemFG = SystemColors.ControlText,
        .menuitemFGDisabled = Brushes.LightGray,
        .menuItemSeparator = New Pen(SystemColors.ControlDark),
        .pennaGriglia = New Pen(Color.FromArgb(80, 80, 80), 1.0F)
    }

    ''' <summary>
    ''' contenitore is late-bound Object, so any form or control exposing BackColor can be passed.
    ''' The child collection is passed separately, so the container itself is not recursed into
    ''' twice.
    ''' </summary>
    Public Sub ApplicaSchemaColori(contenitore As Object, mieicontrolli As Control.ControlCollection)
        Try
            If temaSelezionato Is Nothing Then Exit Sub
            ' A Nothing container is allowed: only the children are coloured then.
            If contenitore IsNot Nothing Then contenitore.BackColor = temaSelezionato.genericBG
            ' Each item goes through the per-control routine, which recurses into nested
            ' containers and menus. An exception raised while colouring a direct child is caught
            ' below, and the remaining children in this loop are then skipped.
            For Each miocontrol In mieicontrolli
                ApplicaSchemaColoriAControllo(miocontrol)
            Next
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Applica lo schema colori in vigore a un solo controllo, voce di menu o barra strumenti, e a
    ''' quanto contiene. I controlli utente non vengono toccati: ognuno applica lo schema da sé nel
    ''' proprio Load.
    ''' </summary>
    Public Sub ApplicaSchemaColoriAControllo(mioControllo As Object)
        Try
            ' Nothing in either argument is tolerated silently. This matters because the method
            ' calls itself on every child and menu item.
            If temaSelezionato Is Nothing OrElse mioControllo Is Nothing Then Exit Sub
            With temaSelezionato
                ' Menu and tool-strip items are not Controls, so they are checked first. Their
                ' DropDownItems are walked recursively, so submenus of any depth get the menu
                ' colours.
                If TypeOf mioControllo Is ToolStripItem Then
                    mioControllo.BackColor = .menuItemBG
                    mioControllo.ForeColor = .menuItemFG
                    If TypeOf mioControllo Is ToolStripDropDownItem Then
                        For Each voce In mioControllo.DropDownItems
                            ApplicaSchemaColoriAControllo(voce)
                        Next
                    End If
                ElseIf TypeOf mioControllo Is ToolStrip Then
                    ' StatusStrip derives from ToolStrip, so it is told apart here instead of in a
                    ' separate branch. Its Items are then recursed like any menu.
                    mioControllo.BackColor = If(TypeOf mioControllo Is StatusStrip, .StatusStripBG, .menuItemBG)
                    mioControllo.ForeColor = .menuItemFG
                    For Each voce In mioControllo.Items
                        ApplicaSchemaColoriAControllo(voce)
                    Next
                ElseIf TypeOf mioControllo Is UserControl Then
                ElseIf TypeOf mioControllo Is TextBoxBase Then
                    mioControllo.BackColor = .txtboxBG
                    mioControllo.ForeColor = .txtboxFG
                ElseIf TypeOf mioControllo Is ComboBox Then
                    mioControllo.BackColor = .comboBG
                    mioControllo.ForeColor = .comboFG
                ElseIf TypeOf mioControllo Is UpDownBase Then
                    mioControllo.BackColor = .UpDownBG
                    mioControllo.ForeColor = .txtboxFG
                ElseIf TypeOf mioControllo Is Button Then
                    mioControllo.BackColor = .buttonBG
                    mioControllo.ForeColor = .buttonFG
                ElseIf TypeOf mioControllo Is CheckBox AndAlso mioControllo.Appearance = Appearance.Button Then
                    mioControllo.BackColor = If(mioControllo.Checked, .buttonBGchecked, .buttonBG)
                    mioControllo.ForeColor = .buttonFG
                ElseIf TypeOf mioControllo Is Label Then
                    mioControllo.BackColor = .labelBG
                    mioControllo.ForeColor = .labelFG
                ElseIf TypeOf mioControllo Is ListView Then
                    mioControllo.BackColor = .listvwSfondo
                    mioControllo.ForeColor = .listviewTesto
                ElseIf TypeOf mioControllo Is DataGridView Then
                    ' For a DataGridView, the empty area behind the cells uses the generic
                    ' background. The cells themselves get their own colours through
                    ' DefaultCellStyle.
                    mioControllo.BackgroundColor = .genericBG
                    mioControllo.DefaultCellStyle.BackColor = .DatagridCellBG
                    mioControllo.DefaultCellStyle.ForeColor = .DatagridCellFG
                ElseIf TypeOf mioControllo Is TreeView Then
                    mioControllo.BackColor = .treeviewBG
                    mioControllo.ForeColor = .treeviewFG
                ElseIf TypeOf mioControllo Is Control Then
                    mioControllo.BackColor = If(TypeOf mioControllo Is TabPage, .tabPagesBG, .genericBG)
                    mioControllo.ForeColor = .genericFG
                    For Each figlio In mioControllo.Controls
                        ApplicaSchemaColoriAControllo(figlio)
                    Next
                End If
            End With
        Catch ex As Exception
            Dim metodo As MethodBase = MethodBase.GetCurrentMethod()
            Call String.Format("{0}.{1}({2})", metodo.ReflectedType.FullName, metodo.Name, String.Join(",", metodo.GetParameters().Select(Function(o) String.Format("{0} {1}", o.ParameterType, o.Name)).ToArray()))
        End Try
    End Sub

    ''' <summary>
    ''' Color counterparts of the two strategy brushes below. They are initialised to fixed colours
    ''' and do not depend on the selected theme.
    ''' </summary>
    Public COLORESTRATPLAY As Color = Color.LightGreen  'colore da attribuire alle cellette in caso di strategia attiva e in play
    Public COLORESTRATSTOP As Color = Color.LightBlue    'colore da attribuire alle cellette in caso di strategia attiva ma in stop

    'colori diversi per gestione segnali
    Public BRUSHSTRATPLAY As Brush = Brushes.LightGreen  'colore da attribuire a sfondo  cellette in caso di strategia attiva e in play
    Public BRUSHSTRATSTOP As Brush = Brushes.LightBlue    'colore da attribuire a sfondo cellette in caso di strategia attiva ma in stop

    ''' <summary>
    ''' These brushes are declared without a value, so each one is Nothing until it is assigned.
    ''' Drawing code must not use one before that.
    ''' </summary>
    Public BRUSHTESTOSL As Brush
    Public BRUSHCOLORESFONDOSTOP As Brush
    Public BRUSHSFONDOSCOMMESSE As Brush
    Public BRUSHTESTOSCOMM As Brush
    Public BRUSHSFONDOPUNTA As Brush
    Public BRUSHSFONDOBANCA As Brush
    Public BRUSHSFONDOPENDING As Brush
    Public BRUSHTESTOPENDING As Brush
    Public BRUSHCELLAMIGLIOREBANCA As Brush
    Public BRUSHCELLAMIGLIOREPUNTA As Brush
    Public BRUSHSFONDOSCOMMCOND As Brush
    Public BRUSHTESTOSCOMMCOND As Brush
    Public BRUSHTESTOEXECSL As Brush
    Public BRUSHSFONDOEXECSTOP As Brush
    Public BRUSHISTOGRAMMAVOLUMI As Brush
    Public BRUSHSELVINCENTE As Brush
    Public BRUSHTESTOSELVINCENTE As Brush
    Public BRUSHSELPIAZZATO As Brush
    Public BRUSHTESTOSELPIAZZATO As Brush
    Public BRUSHSELPERDENTE As Brush
    Public BRUSHTESTOSELPERDENTE As Brush
    Public BRUSHSFONDOTRACKING As Brush
    Public BRUSHSFONDOSPREAD As Brush
    Public BRUSHSFONDOCELLAPRICE As Brush
    Public BRUSHTESTOCELLAPRICE As Brush
    Public BRUSHLASTTRADEDPRICE As Brush
    Public BRUSHQUOTAVARIAZIONETICK As Brush
    Public BRUSHRISULTATOIMPOSSIBILE As Brush
    Public BRUSHRISULTATOPROSSIMO As Brush
    Public BRUSHRISULTATOATTUALE As Brush
    Public BRUSHSFONDOPARZESEG As Brush
    Public BRUSHSFONDOTOTESEG As Brush
    Public BRUSHVOLUMIREC As Brush
    Public BRUSHMERCATOCHIUSO As Brush
    Public BRUSHMERCATOSOSPESO As Brush
    Public BRUSHSYSTEMHIGHLIGHT As Brush

    '4 colori per tipo selezione nella griglia LADDER SCOMMESSE
    Public brushesSelezioni(200) As Brush

    Function GetColoreSelezione(indice As Integer) As Color
        ' Indices up to NUMEROCOLORI map straight into ColoriSel. Anything higher falls back to
        ' WhiteSmoke, so for example 45 returns ColoriSel(45) and 46 returns WhiteSmoke. The upper
        ' bound is inclusive, so ColoriSel must have at least NUMEROCOLORI + 1 elements.
        If indice <= NUMEROCOLORI Then Return BTOptions.Colori.ColoriSel(indice) Else Return Color.WhiteSmoke
    End Function

    ''' <summary>
    ''' Identifier strings grouped by prefix (Main_, Mkt_, QP_). ReadOnly stops the array reference
    ''' from being replaced, but its elements can still be overwritten, so callers should treat the
    ''' contents as fixed and compare them with exact, case-sensitive text.
    ''' </summary>
    Public ReadOnly shortcuttags() As String = {
    "Main_Login",
    "Main_Bankroll",
    "Main_BankrollChart",
    "Main_Logout",
    "Main_SimulationMode",
    "Main_StrategiesOutput",
    "Main_Options",
    "Main_Monitor",
    "Main_MonitorDetails",
    "Main_BetsStatus",
    "Main_MarketProcessors",
    "Main_Chats",
    "Main_Delete_All_Orders",
    "Main_MarketFilter",
    "Main_Automation",
    "Main_ClosedEvents",
    "Main_TT",
    "Main_Favourites",
    "Main_MM",
    "Main_MyMarkets",
    "Main_Stat_Betfair",
    "Main_Stored_Values",
    "Main_Calculator",
    "Main_Signals",
    "Main_DisableAllSounds",
    "Main_Help",
    "Mkt_AddMarketToMonitor",
    "Mkt_AddMarketToFav",
    "Mkt_BackDutching",
    "Mkt_LayDutching",
    "Mkt_Chart",
    "Mkt_CandleStickChart",
    "Mkt_LadderCenter",
    "Mkt_CancelAllBets",
    "Mkt_Detach",
    "Mkt_SaveLog",
    "Mkt_GoToEvent",
    "Mkt_CancelAllTradeBets",
    "Mkt_CashoutTot",
    "Mkt_MyBets",
    "Mkt_MultiBack",
    "Mkt_MultiLay",
    "Mkt_Ladders_Footer_ON",
    "Mkt_Ladders_Footer_OFF",
    "QP_RemoveMarketFav"
}

End Module
