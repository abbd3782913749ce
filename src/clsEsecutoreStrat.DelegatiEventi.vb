' Declares the delegate signatures for this class's events. Each takes the sender by reference,
' plus the event's data: a selected index and a new value for specific runners, the id, name,
' outcome and summary of an evaluated condition or executed action, a rule with a colour and text,
' a log line tagged with a rule name, a strategy variation kind, and the IDSEL_STRAT and SV_STRAT
' changes.
Partial Public Class clsEsecutoreStrat

    'EVENTI 

    Public Delegate Sub CambiatoRunnersSpecificiStrategiaEventHandler(ByRef sender As Object, ByVal indice1a5sel As Integer, ByVal nuovoiBTR As Integer)
    Public Delegate Sub ElaborataCondizioneEventHandler(ByRef sender As Object, ByVal idcondizione As Long, ByVal nomecondizione As String, ByVal verificata As Boolean, ByVal sintesi As String)
    Public Delegate Sub ElaborataRegolaEventHandler(ByRef sender As Object, ByRef regola As modStrategie.clRegola, ByVal colore As System.Drawing.Color, ByVal testo As String)
    Public Delegate Sub EseguitaAzioneEventHandler(ByRef sender As Object, ByVal idazione As Long, ByVal nomeazione As String, ByVal esito As Boolean, ByVal sintesi As String, ByVal perCondTrue As Boolean)
    Public Delegate Sub LogAddedEventHandler(ByRef sender As Object, ByVal nomeregola As String, ByVal testo As String)
    Public Delegate Sub VariataStrategiaEventHandler(ByRef sender As Object, ByVal tipovariazione As modStrategie.eventiVariazioneStrategia)
    Public Delegate Sub VariatoIDSEL_STRATEventHandler(ByRef sender As Object)
    Public Delegate Sub VariatoSV_STRATEventHandler(ByRef sender As Object, ByVal soloaggiornato As Boolean)


End Class
