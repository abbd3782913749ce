' Holds the fields of the frmEditAzione form: a public clStrategia reference, a loading flag and
' four Brush fields.
Imports SyriRen.modFunzioni
Imports SyriRen.modStrategie
Imports Betfair.ESAClient
Imports System.Net.Mail
Imports Betfair.ESAClient.Protocol

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditAzione
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Public, so code outside the form can set which clStrategia it refers to.
    ''' </summary>
    Public rifstrategiachiamante As clStrategia

    ''' <summary>
    ''' Dim at class level makes this field Private, and it starts as False.
    ''' </summary>
    Dim fasecaricamento As Boolean
    Private m_brush_azione_scommessa As Brush
    Private m_brush_azione_messaggio As Brush
    Private m_brush_azione_strategia As Brush
    Private m_brush_azione_preferiti As Brush

End Class
