Namespace Enumerations

    ''' <summary>
    ''' Values are explicit and follow declaration order. None is 0, which is also the default.
    ''' </summary>
    Public Enum MIDBlockRestartEnum
        None = 0       'No Selection
        MC_POSIT_X = 1 'Restart in X Direction at the Block singled out
        MC_POSIT_Y = 2 'Restart in Y Direction at the Block singled out
        MC_POSIT_Z = 3 'Restart in Z Direction at the Block singled out
        SlideHold = 4  'Restart with slide hold  This action is available in APOSASTOSLIDEHOLD's
    End Enum

End Namespace
