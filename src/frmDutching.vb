' Holds the field declarations of a Windows Forms form class: menu items, a group box with two
' labels, a sort combo box and button, and a help provider. It also declares integer constants for
' a dutching mode selector and for grid column indices. The remaining fields are flags and arrays
' that hold per-runner and per-result state. Option Strict Off lets the rest of the class use late
' binding and implicit narrowing conversions.
Option Strict Off
Imports Betfair.ESAClient
Imports Betfair.ESAClient.Cache
Imports Betfair.ESAClient.Protocol
Imports Newtonsoft.Json
Imports Betfair.ESASwagger.Model

Imports SyriRen.Dutching
Imports SyriRen.BfBetting
Imports SyriRen.Automazione
Imports SyriRen.Predizioni
Imports ScottPlot.Drawing.Colormaps
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDutching
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being WithEvents, these menu items can have handlers bound through Handles clauses. The
    ''' increasing set is named with suffixes 1, 2, 3 and 20, while the decreasing set runs from 1
    ''' to 20.
    ''' </summary>
    Friend WithEvents PerQuotaBancaCrescToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QB1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QB2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QB3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QB20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PerQuotaBancaDecrToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_QBD20 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The min/max labels sit together in this group box.
    ''' </summary>
    Friend WithEvents gbMAXMINPL As System.Windows.Forms.GroupBox
    Friend WithEvents lblMaxPL As System.Windows.Forms.Label
    Friend WithEvents lblMinPL As System.Windows.Forms.Label
    Friend WithEvents cmbOrdinaGrid As System.Windows.Forms.ComboBox
    Friend WithEvents BtnDoOrdina As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    '-----------------------------------------------------------------------------
    'CLASSE PER IL TOOL UTILE AL PIAZZAMENTO DELLE SCOMMESSE DUTCHING BACK LUG-BACK
    'nasce come una copia di UC_Betfair_Football_Giocata
    '---------------------------------------------------------------------------------



    Const TIPO_DUTCHING_STAKE_DISP = 0
    ''' <summary>
    ''' Mode values run from 0 to 3, with no gaps, after TIPO_DUTCHING_STAKE_DISP.
    ''' </summary>
    Const TIPO_DUTCHING_PROF_RICH = 1
    Const TIPO_DUTCHING_PROF_DIFF = 2
    Const TIPO_DUTCHING_PROF_DIFF_PROP = 3

    ''' <summary>
    ''' Reassigning a WithEvents field automatically unhooks Handles-bound handlers from the old
    ''' object and hooks them to the new one.
    ''' </summary>
    Private WithEvents m_ricevitoreris As cl_ricevitoreRIS

    ''' <summary>
    ''' Stays Nothing until it is sized with ReDim, so any indexing before that throws.
    ''' </summary>
    Private RisultatiImpossibili() As Boolean



    Private m_mododutching As Boolean 'se true le stake sono calcolate  se false le quote sono calcolate mantenendo le stake costanti

    Private m_RisultatiEventoDisponibili As Boolean

    Private quota1prima As String  'questa variabile globale serve per limitare il feedback quando il metodo quote cambiato è richiamato dagli altri metodi

    Private selezionedaprocessare_BTR() As Boolean

    Private lastOFFSETValue As String

    Private m_numerorunners As Integer ' proprieta che indca il numero dei runners da visualizzare

    ''' <summary>
    ''' Grid column indices. Indices 6 and 7 have no constant here, so other code must refer to
    ''' those columns by another means.
    ''' </summary>
    Const COLONNASCELTA = 0
    Const COLONNANOME = 1
    Const COLONNAQP_LIVE = 2
    Const COLONNAQB_LIVE = 3
    Const COLONNA_TIPOQUOTA = 4
    Const COLONNAOFFSET = 5
    Const COLONNADISP = 8
    Const COLONNAPL = 9

    ''' <summary>
    ''' A class-level Dim is Private, so this column is reachable only inside the form.
    ''' </summary>
    Dim Col_12_TB_PROPORZ As System.Windows.Forms.DataGridViewTextBoxColumn

    Dim Col04_CB_TIPO As System.Windows.Forms.DataGridViewComboBoxColumn


    ''' <summary>
    ''' Events raised by this market object reach the form through Handles-bound handlers.
    ''' </summary>
    Private WithEvents m_btmkt As clsBTMercato
    ''' <summary>
    ''' Starts as False, the default for a Boolean field.
    ''' </summary>
    Private fasecaricamento As Boolean

    ''' <summary>
    ''' Both arrays are Nothing until allocated and are indexed per runner, so they must be sized
    ''' together.
    ''' </summary>
    Private RigaGridDiRunner_BTR() As Integer
    Private RunnerIsActive_BTR() As Boolean

End Class
