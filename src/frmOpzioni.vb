Imports System.Xml.Serialization
Imports BetfairESAClientCore
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOpzioni
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' This is Nothing until code assigns it. Anything that reads it during construction or early
    ''' events, before it is filled, has to allow for Nothing.
    ''' </summary>
    Private elementicombo As List(Of ElementoComboConTag)
    ''' <summary>
    ''' These Public flags are the only record of which areas the user changed. The caller reads
    ''' them after the window closes to decide what to reapply. As VB Boolean fields they start
    ''' False, so a newly created form reports no change in any area until its own code sets a flag.
    ''' </summary>
    Public editati_colori As Boolean
    ''' <summary>
    ''' Flag che mi dice se l'utente ha editato i campi stake nella finestra di Opzioni o no
    ''' </summary>
    Public editati_stakes As Boolean
    ''' <summary>
    ''' Each area has its own flag so that a change to, say, sounds does not force the caller to
    ''' reapply colours or stakes. Setting the wrong flag leaves that area's change unapplied even
    ''' though it may already have been stored.
    ''' </summary>
    Public editati_suoni As Boolean
    Public editati_shortcuts As Boolean
    Public editate_colonne_sr As Boolean
    Public editato_hb As Boolean
    Public editato_prop_griglia As Boolean
    Public editato_trading As Boolean
    ''' <summary>
    ''' Add any new settings area here with its own flag, and make sure the caller checks it.
    ''' Otherwise edits in that area go unnoticed.
    ''' </summary>
    Public editati_sports As Boolean
    ''' <summary>
    ''' This is Nothing until assigned. The Dictionary indexer throws KeyNotFoundException for a
    ''' missing key, so lookups whose key may be absent need TryGetValue or ContainsKey.
    ''' </summary>
    Private dic As Dictionary(Of String, String)

    ''' <summary>
    ''' Win32 Beep takes the frequency in hertz and the duration in milliseconds, and returns
    ''' nonzero on success or zero on failure. It is synchronous, so the calling thread waits until
    ''' the tone ends: Beep(800, 300) called from a handler on this form freezes the window for 300
    ''' ms. The Integer parameters match the 32-bit unsigned DWORD arguments, so negative values
    ''' must not be passed.
    ''' </summary>
    Private Declare Function Beep Lib "kernel32" (ByVal soundFrequency As Integer, ByVal soundDuration As Integer) As Integer

End Class
