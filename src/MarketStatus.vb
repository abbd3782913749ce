Partial Public Module ModApiBetfair

''' <summary>
''' See the <see href="https://developer.betfair.com/en/get-started/docs/essentials/">ESA developer docs</see>
''' </summary>
Public Enum MarketStatus
    ''' <summary>
    ''' INACTIVE is 0, so an unset MarketStatus reads as INACTIVE.
    ''' </summary>
    INACTIVE
    OPEN
    SUSPENDED
    CLOSED
End Enum

End Module
