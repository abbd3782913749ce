' Partial designer-side declaration of a Windows Forms window: it holds the event-bound control
' fields, a few private and public state fields, and the Dispose override that releases the
' designer's components container before the base form is torn down.
Imports SyriRen.BetfairESA
Imports Betfair.ESAClient.Protocol
Imports System.Threading


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMarketProcessor
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this partial class attach to these controls'
    ''' events.
    ''' </summary>
    Friend WithEvents gbFiltroMkt As GroupBox
    Friend WithEvents BtnTest As Button
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents cmbInizioDaOre As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents rbSegnali As RadioButton
    Friend WithEvents rbFiltro As RadioButton
    Friend WithEvents gbTipiMkt As GroupBox
    Friend WithEvents chkListTipi As CheckedListBox
    Friend WithEvents BtnTutti As Button
    Friend WithEvents BtnNessuno As Button
    Friend WithEvents lblProvider As Label
    Friend WithEvents txtProvider As TextBox
    Friend WithEvents CHStrat As ColumnHeader

    Private IDProcessoreAttuale As Long
    Private ProcessoreSelezionato As clMKTProcessor
    Private bloccaagg As Boolean
    Public eratopmost As Boolean
    Public bloccachklist As Boolean

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only on explicit disposal, not finalization, and only when a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs even if disposing the container throws, so the base form is always released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
