' Declares class-level state for the order form: three Boolean flags, two lists, a search id and
' fixed integer column positions for two tabular views. Since the class is Partial, every other
' part of frmOrdini can read and change these members.
Imports Betfair.ESAClient.Auth
Imports Betfair.ESAClient.Orders
Imports SyriRen.Exchange.BETFAIR
Imports SyriRen.Exchange.BETFAIR.frmPiazzamento
Imports Newtonsoft.Json
Imports ScottPlot
Imports SwaggerClient
Imports SwaggerClient.AccountApi
Imports SwaggerClient.BettingApi
Imports SwaggerClient.KeepAliveApi
Imports Utility


Partial Public Class frmOrdini
    ''' <summary>
    ''' Boolean fields start as False until other code sets them.
    ''' </summary>
    Private ricercaincorso As Boolean
    Public eratopmost As Boolean


    Public cancellatutteincorso As Boolean




    ''' <summary>
    ''' Declared without New, so it is Nothing until assigned and must be set before any member is
    ''' called.
    ''' </summary>
    Dim DatiOrdiniAperti As List(Of clDatiOrdine)


#Region "Dichiarazioni Delle Costanti Utilizzate Per Identificare Le Colonne Del ListView"
    ''' <summary>
    ''' Open-order positions run from 1 to 15, then jump to 18. Nothing here names 0, 16 or 17.
    ''' </summary>
    Const COLONNAAP_IDSCOMM As Integer = 1
    Const COLONNAAP_TIPOBET As Integer = 2
    Const COLONNAAP_DATACREAZ As Integer = 3
    Const COLONNAAP_NOMEEVENTO As Integer = 4
    Const COLONNAAP_NOMEMERCATO As Integer = 5
    Const COLONNAAP_NOMESELEZIONE As Integer = 6
    Const COLONNAAP_PUNTABANCA As Integer = 7
    Const COLONNAAP_PUNTAPERSISTENZA As Integer = 8
    Const COLONNAAP_PUNTAQUOTA As Integer = 9
    Const COLONNAAP_PUNTASTAKE As Integer = 10
    Const COLONNAAP_STATO As Integer = 11
    Const COLONNAAP_ESEG As Integer = 12
    Const COLONNAAP_QUOTAESEG As Integer = 13
    Const COLONNAAP_DATAESEG As Integer = 14
    Const COLONNAAP_RIM As Integer = 15
    Const COLONNAAP_CANCELLA As Integer = 18

    ''' <summary>
    ''' This set shares 2 and 3 with the open-order set, then jumps from 3 to 9 with no constants
    ''' for 4 through 8.
    ''' </summary>
    Const COLONNACH_TIPOBET As Integer = 2
    Const COLONNACH_DATACREAZ As Integer = 3
    Const COLONNACH_QUOTARICH As Integer = 9
    Const COLONNACH_STAKE As Integer = 10
    Const COLONNACH_QUOTAESEG As Integer = 11
    Const COLONNACH_DATATAESEG As Integer = 12
    Const COLONNACH_OUTCOME As Integer = 13
    Const COLONNACH_PROFITTO As Integer = 14
    Const COLONNACH_DATAVALID As Integer = 15
#End Region

    ''' <summary>
    ''' Like the other list, this is Nothing until assigned.
    ''' </summary>
    Dim listachiusegrafico As List(Of cldatipergraficochiuse)
    Dim idRicercaChiuse As String

End Class
