' Declares part of a designer-marked Windows form that holds a components container and a public
' string list which other code can set.
Imports Newtonsoft.Json
Imports Betfair.ESAClient.Protocol
Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmEditCondizione
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Dichiarazione variabili"

    ''' <summary>
    ''' This declaration does not initialise the list, so it stays Nothing until a caller assigns
    ''' one.
    ''' </summary>
    Public elencoOrdinatoTipiMercato As List(Of String)

#End Region 'Dichiarazione variabili

End Class
