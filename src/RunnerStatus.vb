Partial Public Module ModApiBetfair

''' <summary>
''' See the <see href="https://developer.betfair.com/en/get-started/docs/essentials/">ESA developer docs</see>
''' </summary>
Public Enum RunnerStatus
    ''' <summary>
    ''' ACTIVE is 0, so an unset RunnerStatus reads as ACTIVE.
    ''' </summary>
    ACTIVE
    WINNER
    LOSER
    PLACED
    REMOVED_VACANT
    REMOVED
    HIDDEN
    ''' <summary>Stato non ancora noto (risultato da definire).</summary>
    UNKNOWN
End Enum

End Module
