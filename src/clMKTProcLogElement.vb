''' <summary>
''' Classe che rappresenta ciascun elemento del log del Market Processor. Contiene tutte le sue proprietà.
''' </summary>
''' <remarks></remarks>
<Serializable()>
Public Class clMKTProcLogElement
    ''' <summary>
    ''' Timestamp supplied by the caller, not the time the element was added.
    ''' </summary>
    Public dataora As Date
    Public descrizione As String
End Class
