Imports System.Runtime.InteropServices
Imports Betfair.ESAClient.Protocol
Imports SyriRen.modAPIWrapper
Imports SyriRen.modMain
Imports SyriRen.modStrategie
Imports Newtonsoft.Json


Partial Public Class clsEsecutoreStrat

    Public indiceEsecutore1to5 As Integer

    Private m_strategiaMercato As clStrategia 'strategia del mercato assegnato allo strategy executor
    Private m_prenotaAggPreferiti As Boolean
    Private m_strategiaAvviata As Boolean 'Speciifica se la strategia è stata messa in azione.
    ''' <summary>
    ''' Until assigned, this holds Date.MinValue, the default for Date. That value cannot be told
    ''' apart from a real start time of that date.
    ''' </summary>
    Public DataAvvioStrategia As Date

    'Elenco delle scommesse rimaste aperte nel ciclo della strategia. Il runner potrebbe comparire più di una volta
    Public DataPrimaEsecuzioneRegola As Date
    Public listaPiazzaScCiclo As List(Of ParametriPiazzaOrdine) 'Questi ordini sono raggruppati non centralizzati


    Public listaIDSegnaliPiazzati As List(Of String)
    Public NroScommStrategiaEX As Long 'Conta le scommesse se nel ciclo ci sono più scommesse sullo stesso runner sono censite tutte

    'Gestione del log

    Public logStrategia As List(Of cl_ElementoLogStrat)

    Public RichiedoPLConto As Boolean

    'Gestione degli eventi della strategia
    Public Event VariataStrategia As VariataStrategiaEventHandler

    'Evento da passare al chiamante per notificargli quando il log è stato aggiunto.
#Disable Warning IDE1006 ' Naming Styles
    ''' <summary>
    ''' Raising an event with no attached handler does nothing, so callers need not subscribe to any
    ''' of the events declared in this class.
    ''' </summary>
    Public Event LogAdded As LogAddedEventHandler
#Enable Warning IDE1006 ' Naming Styles
    Public Event VariatoSV_STRAT As VariatoSV_STRATEventHandler

    Public Event VariatoIDSEL_STRAT As VariatoIDSEL_STRATEventHandler

    Public Event EseguitaAzione As EseguitaAzioneEventHandler

    Public Event ElaborataRegola As ElaborataRegolaEventHandler

    Public Event ElaborataCondizione As ElaborataCondizioneEventHandler

    Public Event CambiatoRunnersSpecificiStrategia As CambiatoRunnersSpecificiStrategiaEventHandler


    Public ValoriMemorizzatiStrategia As List(Of clBT_StoredValue)

    Private m_mercato As clsBTMercato

    'Condizione della strategia

    Private m_prenotareset_tennis_punto_vintoA As Boolean
    Private m_prenotareset_tennis_punto_vintoB As Boolean

    '****************** Indica se un calciatore ha segnato

    Private m_prenotareset_calcioFattoGoal As Boolean

    Private m_prenotareset_calcioFattoGoalH As Boolean

    Private m_prenotareset_calcioFattoGoalA As Boolean

End Class
