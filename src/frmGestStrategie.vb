' Declares shared form state with no logic: a raw Win32 SendMessage import with TreeView message
' constants, a strategy-file list and current strategy, a counter, a boolean flag, two strings,
' and one holder per copyable strategy element type.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports Betfair.ESAClient.Protocol
Imports Newtonsoft.Json
Imports System.Web
Imports System.Runtime.InteropServices

Partial Public Class frmGestStrategie
    ''' <summary>
    ''' Sends window messages straight to a handle, which lets the form use TreeView messages that
    ''' the managed control does not expose.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage")>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wp As IntPtr, ByVal lp As IntPtr) As IntPtr
    End Function
    Private m_strategianascosta As Boolean

    Private ElencoFilesStrategie As List(Of clStrategiaFile)

    Private GESTSTRTG_strategia As modStrategie.clStrategia

    Private m_contatoreNuoveStrat As Integer

    Private m_notextchangeddescr As Boolean

    Private m_regolaCopiata As modStrategie.clRegola
    Private m_azioneCopiata As modStrategie.clAzione
    Private m_condizioneCopiata As modStrategie.clCondizione
    Private m_nodoCondCopiato As modStrategie.clNodoCondizioni

    ' constants
    ''' <summary>
    ''' The Win32 TreeView messages in decimal: TV_FIRST 0x1100 plus 44 and 45, i.e. 0x112C and
    ''' 0x112D.
    ''' </summary>
    Const TVM_GETEXTENDEDSTYLE As Integer = 4397
    ''' <summary>
    ''' Extended style bit for double-buffered TreeView painting; combine it with other extended
    ''' styles bitwise.
    ''' </summary>
    Const TVS_EX_DOUBLEBUFFER As Integer = 4

    Private m_titolobase As String

    Private m_selectedtag As String


End Class
