Namespace Enumerations

    ''' <summary>
    ''' Exact is 0 and the rest follow in order, so Lower is 5.
    ''' </summary>
    Public Enum ValidateLevelEnum
        Exact = 0        '            ˆê’v‚˜@( ù  )
        SameOrHigher     ' “¯“™ˆÈã       ù     ( “ú )
        SameOrLower      ' “¯“™ˆÈ‰º( ù  )       ( “ú )
        All              '             ù      ( “ú )
        Higher           '–¢’[ˆÈ‰º     ù     ( | )
        Lower            '–¢’[ˆÈ‰º( ù  )       ( | )
    End Enum

End Namespace
