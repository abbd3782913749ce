''' <summary>
''' See the <see href="https://developer.betfair.com/en/get-started/docs/essentials/">ESA developer docs</see>
''' </summary>
Public Enum PriceLadderType
    ''' <summary>
    ''' CLASSIC is 0, so an unset PriceLadderType reads as CLASSIC.
    ''' </summary>
    CLASSIC
    FINEST
    LINE_RANGE
End Enum
