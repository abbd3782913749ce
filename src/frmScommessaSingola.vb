Imports System.Math
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Facade
Imports Betfair.ESASwagger.Model



<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmScommessaSingola
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even when disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose. When called from the finalizer
            ' (disposing False), other managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CHProfittoN As ColumnHeader
    Friend WithEvents CHQuesta As ColumnHeader
    Friend WithEvents CHLordoDopo As ColumnHeader
    Friend WithEvents CHNettoDopo As ColumnHeader
    Friend WithEvents lblPerde As Label
    Friend WithEvents lblVince As Label
    Friend WithEvents ChkQuoteLive2 As CheckBox
    Friend WithEvents ChkQuoteLive1 As CheckBox
    Friend WithEvents CHLordoSelez As ColumnHeader
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents lblRisImpossibile As Label
    Friend WithEvents RbBPSubito As RadioButton
    Friend WithEvents lblfill As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lblfill1 As Label
    Friend WithEvents lblfill2 As Label
    Friend WithEvents lbltime As Label
    Friend WithEvents lblVoid As Label
    Friend WithEvents Btn50 As Button
    Friend WithEvents chkFOKIst As CheckBox
    Friend WithEvents rbPersistSP As RadioButton
    Friend WithEvents UDStake1 As ctlUpDownStake
    Friend WithEvents UDStake2 As ctlUpDownStake
    Friend WithEvents CmbTipoQuotaLive As ComboBox
    Friend WithEvents lblWarning As Label
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents lblSimulazione As Label
    Friend WithEvents CmbStakeTipo1 As ComboBox
    Friend WithEvents lblStake2 As Label
    Friend WithEvents lblStake1 As Label
    Friend WithEvents CmbStakeTipo2 As ComboBox
    Friend WithEvents lblOffset As Label
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents CHPuls As ColumnHeader

    Private m_prenotaaggquote As Boolean

    ''' <summary>
    ''' Declared WithEvents, so assigning another market object detaches the Handles methods from
    ''' the old instance and attaches them to the new one. Assigning Nothing leaves no handlers
    ''' attached.
    ''' </summary>
    Private WithEvents mybtmkt As clsBTMercato
    Private quota1prima, quota2prima As String 'vecchio valore di quota 1

    Public caricamento As Boolean 'true mentre carica
    Public DeltaTicks As Integer

    'stato della singola scommessa
    Private m_modocashout As Boolean   'scommessa è in cashout


    'booleane situazione per controllo
    Private situazioneIPR As Boolean 'indica in modo permanente che non è possibile costruire output di rischio
    Private situazionestakezero As Boolean   ' se puntata 1vale 0 non è possibile costruire output di rischio
    Private situazionequotazero As Boolean   ' se quota <> sensata non è possibile costruire output di rischio
    Private situazionevincitainsuff As Boolean   ' se VinPrec lordo ha più size di quanta TOTALMENTE disponibile in backing [rialzi]

    ''' <summary>
    ''' LVCasi column indexes for the _SC layout. They are SubItems indexes and start at 1, because
    ''' SubItems(0) is the item's own text.
    ''' </summary>
    Private Const LVCASI_VINCPREC_LORD As Integer = 1
    Private Const LVCASI_VINCPREC_NET As Integer = 2
    Private Const LVCASI_QUESTASCOMMESSA_SC As Integer = 3
    Private Const LVCASI_TOTALELORDO_SC As Integer = 4
    Private Const LVCASI_TOTALENETTO_SC As Integer = 5


    ''' <summary>
    ''' LVCasi column indexes for the _CO layout, which has two more columns than _SC. From index 3
    ''' on, the two sets give different meanings to the same index: 3 is this bet in _SC but
    ''' previous gross winnings of the selection in _CO. Every read or write must use the set that
    ''' matches the columns currently built.
    ''' </summary>
    Private Const LVCASI_VINCPREC_LORD_SEL_CO As Integer = 3
    Private Const LVCASI_QUESTASCOMMESSA_CO As Integer = 4
    Private Const LVCASI_LORDOSELEZIONE_CO As Integer = 5
    Private Const LVCASI_TOTALELORDO_CO As Integer = 6
    Private Const LVCASI_TOTALENETTO_CO As Integer = 7

    Private font7bold As Font

    Public ObiettivoVoid As Boolean

End Class
