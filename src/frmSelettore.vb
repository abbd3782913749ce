' Designer half of a partial Windows Forms class. It declares the form's controls as WithEvents
' fields so that Handles clauses in the class can bind to their events, and it disposes the
' designer's component container. It also holds private state for the class: ListView column
' positions, a configuration section name, Boolean flags, a sport identifier, a filter object and
' a Win32 key-state import.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSelettore
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even when disposing the component container
        ' throws.
        Try
            ' When disposing is False, the call comes from finalization, so the managed components
            ' are left alone. The components field can also be Nothing if no designer component
            ' needed a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BtnRename As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkLiveStream As CheckBox
    Friend WithEvents NUP_Abbinate As ctlUpDownStake
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents CHNroSel As ColumnHeader
    Friend WithEvents TSB_ResetFilters As ToolStripButton
    Friend WithEvents lblBetDelayModels As Label
    Friend WithEvents chkDynamic As CheckBox
    Friend WithEvents chkPassive As CheckBox
    Friend WithEvents CHRaceType As ColumnHeader
    Friend WithEvents PanelRaceType As Panel
    Friend WithEvents chkRTFlat As CheckBox
    Friend WithEvents chkRTHarness As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents chkRTHurdle As CheckBox
    Friend WithEvents chkRTChase As CheckBox
    Friend WithEvents ChkRTSteeple As CheckBox
    Friend WithEvents chkRTNHFlat As CheckBox
    Friend WithEvents chkRTBumper As CheckBox
    Friend WithEvents ChkRTNovalue As CheckBox
    Friend WithEvents rbBSPNo As RadioButton
    Friend WithEvents rbBSPSi As RadioButton
    Friend WithEvents rbBSPTutti As RadioButton
    Friend WithEvents Label3 As Label
    Friend WithEvents chkSegnali As CheckBox
    Friend WithEvents VaiAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MonitorMercatiTSMI As ToolStripMenuItem
    Friend WithEvents ProcessorsMercatiTSMI As ToolStripMenuItem
    Friend WithEvents MercatiPreferitiTSMI As ToolStripMenuItem
    Friend WithEvents TabelloneMercatiTSMI As ToolStripMenuItem
    Friend WithEvents CHBetDelayModels As ColumnHeader

    Private Const DefaultAggiornaDelayMs As Integer = 300

    Public eratopmost As Boolean

#Region "Colonne della listview"
    ''' <summary>
    ''' These are zero-based positions within each ListView item, so each one must match the order
    ''' of the Columns collection. The values jump from 6 to 8, so position 7 has no constant here.
    ''' </summary>
    Private Const COLONNAPAESE As Integer = 0
    Private Const COLONNAORARIO As Integer = 1
    Private Const COLONNAINGIOCO As Integer = 2
    Private Const COLONNAEVENTO As Integer = 3
    Private Const COLONNACOMPETIZIONE As Integer = 4
    Private Const COLONNAMERCATO As Integer = 5
    Private Const COLONNAABBINATE As Integer = 6
    Private Const COLONNABETDELAYMODELS As Integer = 8
    Private Const COLONNARACETYPE As Integer = 9
#End Region

    Private Const MKTSELCFGSEC As String = "MarketSelector"


    Private m_finestracaricata As Boolean

    'gestione del loading dei filtri predefiniti

    'quando aggiorno la lista delle competizioni/nazioni/tipiMkt con/senza check interattivo


    Private m_blocca_aggLista As Boolean

    Private m_blocca_aggLista_newfiltro As Boolean

    Private m_premutocheck_competizioni As Boolean
    Private m_premutocheck_tipimkt As Boolean

    Private m_idsport As String


    Private QuestoFiltroMercati As modMain.clFiltroMercati

    ''' <summary>
    ''' GetAsyncKeyState sets the most significant bit of its Short result when the key is held down
    ''' at the moment of the call. Values of the Keys enum pass through directly as virtual-key
    ''' codes.
    ''' </summary>
    Declare Function GetAsyncKeyState Lib "user32.dll" (ByVal vKey As Keys) As Short

End Class
