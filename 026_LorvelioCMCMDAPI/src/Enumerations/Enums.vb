Namespace Enumerations
#Region "- Enumeration Declaration -"
#Region "ATCTypesEnum"
    ''' <summary>
    ''' No member is 0, so a default-initialized value has no name here.
    ''' </summary>
    Public Enum ATCTypesEnum As Integer
        RandomMemory = 1 '/** Random memory. All magazines are subject of tool on the same point. */
        FixedAddress = 2 '/** Fixed address method. Each tool has a specified location on the magazine */
    End Enum
#End Region
#Region "AxisMovementOrderEnum"
    ''' <summary>
    ''' ReturnSearch passes these through Convert.ToSByte, so values must stay from 0 to 127.
    ''' </summary>
    Public Enum AxisMovementOrderEnum As Integer
        None = 0
        X_Firt_Move = 1 '//X axis move first, then Y, then Z (default)
        Y_Firt_Move = 2 '//Y axis move first, then Z, then X
        Z_Firt_Move = 3 '//Z axis move first, then Y, then X
        X_Last_Move = 4 '//Y axis move first, then Z, then X
        Y_Last_Move = 5
        Z_Last_Move = 6
    End Enum
#End Region
#Region "CarrierStatusEnum"
    Public Enum CarrierStatusEnum As Integer
        No = 0
        Yes = 1
        COMP_Write = 2
    End Enum
#End Region
#Region "ControlTypeEnum"
    ''' <summary>
    ''' The non-zero members are distinct powers of two, from 1 to 64.
    ''' </summary>
    Public Enum ControlTypeEnum As Integer
        None = 0
        P100 = 1
        P200 = 2
        P300SLP = 4
        P300L = 8
        P300SMP = 16
        P300M = 32
        P300G = 64
        TwoLathe = P200
        LathePath = P300L
        MachiningCenter = P300SMP
        mill = MachiningCenter
    End Enum
#End Region
#End Region
End Namespace
