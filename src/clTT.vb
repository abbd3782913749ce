Module modTT

    ''' <summary>
    ''' Classe oggetto di gestione della tabella TennisTracker.
    ''' E' il database del piano di scommesse.
    ''' </summary>
    <Serializable>
    Public Class clTT
        Public cassaini As Decimal
        Public importoperc As Decimal
        Public targetperc As Decimal

        Public giorniTT As List(Of clgiornoTT)
        Public valuta As String

        ''' <summary>
        ''' importoperc and targetperc hold fractions rather than whole percents: 0.05 means 5%, and
        ''' 0.05 of 500 is 25.
        ''' </summary>
        Public Sub New()
            giorniTT = New List(Of clgiornoTT)
            cassaini = 500
            importoperc = 0.05D
            targetperc = 0.03D
        End Sub
    End Class

    ''' <summary>
    ''' Classe TennisTracker riferita ad un singolo giorno.
    ''' </summary>
    <Serializable>
    Public Class clgiornoTT
        Public id As Long
        Public data As Date
        Public sessioni As List(Of clSessioneTT)
        Public deposito_prelievo As Decimal
        Public nota As String

        Public Sub New()
            sessioni = New List(Of clSessioneTT)
            ' id is local-clock milliseconds since 1970-01-01, so two days created in the same
            ' millisecond get the same id.
            Me.id = CLng((Date.Now - New Date(1970, 1, 1)).TotalMilliseconds)
        End Sub
    End Class

    ''' <summary>
    ''' Classe TennisTracker riferita ad una singola sessione trading.
    ''' </summary>
    <Serializable>
    Public Class clSessioneTT
        Public importo As Decimal
        Public nota As String
    End Class

End Module
