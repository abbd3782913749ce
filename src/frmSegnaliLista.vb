' Declares part of a Windows Forms form: its toolbar, toolbar buttons, drop-down menu, separators
' and file dialogs, a set of fixed column index constants, two Boolean flags, a public Boolean
' field and the Dispose override. Because the controls are declared WithEvents, Handles clauses
' can bind directly to their events.
Imports System.ComponentModel
Imports System.Diagnostics.Eventing.Reader
Imports System.Net.Mime.MediaTypeNames
Imports System.Security.Claims
Imports Betfair.ESAClient.Protocol
Imports Betfair.ESASwagger.Model
Imports System.Web
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSegnaliLista
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TSB_ResetFiltroMarketId As ToolStripButton
    Friend WithEvents TSB_Apri As ToolStripButton
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents TSB_SoloValidi As ToolStripButton
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents TSB_Salva_CSV As ToolStripButton
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents TSDD_Sport As ToolStripDropDownButton
    Friend WithEvents TuttiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents TSB_Duplica As ToolStripButton
    Friend WithEvents Toolstrip0 As ToolStrip
    Friend WithEvents TSB_Fonti As ToolStripButton
    Friend WithEvents TSB_Topmost As ToolStripButton



    Private m_bloccaagglista_check As Boolean
    Private m_sospendi_agglista As Boolean

    ''' <summary>
    ''' Fixed column positions. Any code that indexes cells by these constants depends on each value
    ''' matching the real column order, so reordering the columns means updating these values
    ''' together.
    ''' </summary>
    Private Const COL_FONTE = 0
    Private Const COL_PROVIDER = 1
    Private Const COL_DATARIC = 2
    Private Const COL_SPORT = 3
    Private Const COL_HANDICAP = 4
    Private Const COL_EVENTID = 5
    Private Const COL_MARKETID = 6
    Private Const COL_SELECTIONID = 7
    Private Const COL_EVENTNAME = 8
    Private Const COL_MARKETNAME = 9
    Private Const COL_SELECTIONNAME = 10
    Private Const COL_MARKETTYPE = 11
    Private Const COL_BETTYPE = 13
    Private Const COL_PRICE = 14
    Private Const COL_MINPRICE = 15
    Private Const COL_MAXPRICE = 16
    Private Const COL_POINTS = 17
    Private Const COL_BETID = 18
    Private Const COL_BETDATE = 19
    Private Const COL_STRATEGYNAME = 20


    Public eratopmost As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form's Dispose still runs if disposing the component
        ' container throws.
        Try
            ' The component container is released only when disposing is True and it exists. When
            ' disposing is False, or components is Nothing, it is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
