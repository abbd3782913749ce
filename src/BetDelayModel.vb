''' <summary>
''' See the <see href="https://developer.betfair.com/en/get-started/docs/essentials/">ESA developer docs</see>
''' </summary>
Public Enum BetDelayModel
    ''' <summary>
    ''' No explicit values: PASSIVE is 0 and DYNAMIC is 1, so reordering changes stored numbers.
    ''' </summary>
    PASSIVE
    DYNAMIC
End Enum
