' Wraps one controller call, ToolIDAddSubtractConstant on m_objCommand, in twelve public methods.
' Each method fixes two things: which table is changed (tool offset 1 or 2, nose radius
' compensation 1 or 2, tool wear 1 or 2) and whether the constant is added or subtracted. Every
' method follows the same path: it formats the arguments into a parameter string and a readable
' log message, rejects offset numbers outside 1 to 999, converts the one-based offset number to a
' zero-based index, maps the turret through GetTurret, sends the command and hands its return code
' to CheckErrorCode. All of that runs under a lock shared by every instance, so only one such
' request is in progress at a time across all CTools2 objects. Exceptions go to
' AllExceptionHandler with the method's base index, and a Finally block logs each call whether it
' succeeded or failed.
Imports System
Imports Lorvelio.CLCMDAPI.Enumerations

Namespace CommandAPI
''' <summary>
''' Declared Friend, so only code in the same assembly can create it and reach its public methods.
''' </summary>
Friend Class CTools2
    Inherits CBase

    ''' <summary>
    ''' Shared rather than per instance, so the SyncLock in every method serializes requests from
    ''' all CTools2 objects, not just calls on one object.
    ''' </summary>
    Private Shared m_objLock As Object = New Object

#Region " Constructors "
    ''' <summary>
    ''' Passed with modMain.CTOOLS2_CLASS_ID to the base constructor, so both constructors identify
    ''' the class to CBase in the same way.
    ''' </summary>
    Private Const m_strClassName As String = "CTools2"
    Public Sub New()
        ' Only the class ID and the fixed class name are forwarded; this constructor does no other
        ' setup.
        MyBase.New(modMain.CTOOLS2_CLASS_ID, m_strClassName)
    End Sub
    ''' <summary>
    ''' Same as the parameterless constructor, but also forwards a caller-chosen logging name to
    ''' CBase.
    ''' </summary>
    Public Sub New(ByVal strLoggingName As String)
        MyBase.New(modMain.CTOOLS2_CLASS_ID, m_strClassName, strLoggingName)
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Adds the constant to tool offset 1 for one axis of one offset number on turret A or B.
    ''' Unlike the other methods here, it also runs ValidateControlType and ValidateFeatureSet
    ''' before the command is sent. Its error indexes are 3010, 3011 and 3012.
    ''' </summary>
    Public Sub AddConstantToolOffset1(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndexEnum, ByVal enTurret As TurretEnum)
        ' The full signature text from reflection, not just the bare name, becomes the method name
        ' given to AllExceptionHandler and LogMessage.
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()

        Dim intReturnValue As Integer
        Dim strReturnMessage As String
        Dim intAxisIndex As Integer
        Dim intTurret As Integer
        ' Base error index for this method. Base + 1 (3011) marks an out-of-range offset number,
        ' base + 2 (3012) marks a failing command return code, and the bare value 3010 goes with
        ' any other exception caught below.
        Const intMethodIndex As Integer = 3010
        Dim strLogMessage As String
        Dim strParameters As String
        Dim strErrMsg As String
        ' Starts False and is set only in the Catch block, so it records whether anything in the
        ' Try failed.
        Dim blnExceptionThrown As Boolean

        strReturnMessage = ""
        ' The enum arguments are copied to Integers because Enum.GetName and the command call
        ' below take them as plain numbers.
        intAxisIndex = enAxisIndex
        intTurret = enTurret
        blnExceptionThrown = False
        Try
            ' Holding the shared lock keeps formatting, validation and the command call for one
            ' request from interleaving with another thread's. If anything inside throws, SyncLock
            ' releases the lock before the Catch runs, so AllExceptionHandler and LogMessage
            ' execute outside it.
            SyncLock m_objLock
                ' strParameters starts as Nothing, and VB string concatenation treats Nothing as
                ' an empty string, so the first append yields just "(".
                strParameters &= "("
                strParameters &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                strParameters &= ", "
                ' Enum.GetName returns Nothing for a value with no named member, and String.Format
                ' then leaves that slot empty. An undefined axis therefore logs as "enAxisIndex "
                ' instead of failing here.
                strParameters &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intAxisIndex))
                strParameters &= ", "
                strParameters &= String.Format("enTurret {0}", [Enum].GetName(GetType(TurretEnum), intTurret))
                ' For offset 12 on turret A, the finished string reads "(intOffsetNo 12,
                ' enAxisIndex <axis name>, enTurret A_Turret) - ".
                strParameters &= ") - "

                ' Human-readable description of the request. It is passed to ThrowNE, both
                ' validators and CheckErrorCode, so any error they raise says what was being
                ' attempted.
                strLogMessage = String.Format("add constant tool offset 1 for offset number {0}, axis {1}, turret {2}", intOffsetNo.ToString(), [Enum].GetName(GetType(OffsetAxisIndexEnum), intAxisIndex), [Enum].GetName(GetType(TurretEnum), intTurret))

                ' Accepts 1 through 999 inclusive. For example, 0, -5 or 1000 is reported through
                ' ThrowNE with index 3011 before any validation or command. Or evaluates both
                ' comparisons, which costs nothing here.
                If intOffsetNo < 1 Or intOffsetNo > 999 Then
                    strErrMsg = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString())
                    ' ** throw error offset number is out of range
                    ThrowNE(intMethodIndex + 1, strLogMessage, strErrMsg)
                End If

                ' Runs after the range check, so a bad offset number is reported before any
                ' control type problem; this validator and the next receive the base index 3010
                ' rather than a +1 or +2 index.
                ValidateControlType(intMethodIndex, strLogMessage)

                ' Requires the eight-digit tool ID feature set; this is the last check before the
                ' table and mode are chosen and the command is sent.
                ValidateFeatureSet(FeatureSetEnum.EightDigitsToolID, intMethodIndex, strLogMessage)

                Dim intToolIDCount As Integer
                ' Receives the ToolIDOffsetTypeEnum member that selects tool offset 1; it becomes
                ' the command's first argument.
                intToolIDCount = ToolIDOffsetTypeEnum.ToolOffset_1

                Dim intWearSelect As Integer
                ' Adding tells the command to add the constant; this mode and the table above are
                ' the only command arguments that vary from method to method in this file, apart
                ' from the axis.
                intWearSelect = ToolIDOAddSubtractConstantTypeEnum.Adding

                ' ** add constant offset
                intReturnValue = m_objCommand.ToolIDAddSubtractConstant(intToolIDCount, intWearSelect, intOffsetNo - 1, intAxisIndex, GetTurret(enTurret))
                ' The command above is called with intOffsetNo - 1, so offset 1 becomes index 0
                ' and 999 becomes 998. Its Integer return value is then checked here under index
                ' 3012, so a failing code is reported with this method's log text.
                CheckErrorCode(intReturnValue, intMethodIndex + 2, strLogMessage)
            End SyncLock
        Catch objException As Exception
            ' Marks the call as failed so the Finally block logs that outcome.
            blnExceptionThrown = True
            ' Receives the base index (3010), not the +1 or +2 indexes, together with the argument
            ' text built so far. If the failure came before strParameters was completed, that text
            ' is partial.
            AllExceptionHandler(strMethodName, strParameters, objException, intMethodIndex)
        Finally
            ' Runs on success and failure alike, so every call reaches LogMessage exactly once,
            ' with the flag saying which outcome occurred.
            LogMessage(strMethodName, strParameters, ApiLog.loggingRequestType.method, blnExceptionThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Subtracts the constant from tool offset 1, using the same range check, index conversion,
    ''' turret mapping and error path as the add methods; error indexes are 3020, 3021 and 3022.
    ''' </summary>
    Public Sub SubtractConstantToolOffset1(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndexEnum, ByVal enTurret As TurretEnum)
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()

        Dim intReturnValue As Integer
        Dim strReturnMessage As String
        Dim intAxisIndex As Integer
        Dim intTurret As Integer
        Const intMethodIndex As Integer = 3020
        Dim strLogMessage As String
        Dim strParameters As String
        Dim strErrMsg As String
        Dim blnExceptionThrown As Boolean

        strReturnMessage = ""
        intAxisIndex = enAxisIndex
        intTurret = enTurret
        blnExceptionThrown = False
        Try
            ' The same shared lock as every other method here, so an add and a subtract on the
            ' same offset cannot overlap.
            SyncLock m_objLock
                strParameters &= "("
                strParameters &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                strParameters &= ", "
                strParameters &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intAxisIndex))
                strParameters &= ", "
                strParameters &= String.Format("enTurret {0}", [Enum].GetName(GetType(TurretEnum), intTurret))
                strParameters &= ") - "

                strLogMessage = String.Format("subtract constant tool offset 1 for offset number {0}, axis {1}, turret {2}", intOffsetNo.ToString(), [Enum].GetName(GetType(OffsetAxisIndexEnum), intAxisIndex), [Enum].GetName(GetType(TurretEnum), intTurret))

                ' The same 1 to 999 rule as the other methods; a rejected number is reported under
                ' 3021 and the command is not reached through the normal path.
                If intOffsetNo < 1 Or intOffsetNo > 999 Then
                    strErrMsg = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString())
                    ' ** throw error offset number is out of range
                    ThrowNE(intMethodIndex + 1, strLogMessage, strErrMsg)
                End If

                Dim intToolIDCount As Integer
                intToolIDCount = ToolIDOffsetTypeEnum.ToolOffset_1

                Dim intWearSelect As Integer
                ' Subtracting is the only argument that separates this request from
                ' AddConstantToolOffset1's command.
                intWearSelect = ToolIDOAddSubtractConstantTypeEnum.Subtracting

                ' ** subtract constant offset
                intReturnValue = m_objCommand.ToolIDAddSubtractConstant(intToolIDCount, intWearSelect, intOffsetNo - 1, intAxisIndex, GetTurret(enTurret))
                ' A failing return code from the subtract command is reported under index 3022.
                CheckErrorCode(intReturnValue, intMethodIndex + 2, strLogMessage)
            End SyncLock
        Catch objException As Exception
            blnExceptionThrown = True
            ' Any exception not turned into a specific index above, including a
            ' NotSupportedException from GetTurret, is reported under 3020.
            AllExceptionHandler(strMethodName, strParameters, objException, intMethodIndex)
        Finally
            LogMessage(strMethodName, strParameters, ApiLog.loggingRequestType.method, blnExceptionThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the constant to tool offset 2 for one axis; error indexes are 3030, 3031 and 3032.
    ''' </summary>
    Public Sub AddConstantToolOffset2(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndexEnum, ByVal enTurret As TurretEnum)
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()

        Dim intReturnValue As Integer
        Dim strReturnMessage As String
        Dim intAxisIndex As Integer
        Dim intTurret As Integer
        Const intMethodIndex As Integer = 3030
        Dim strLogMessage As String
        Dim strParameters As String
        Dim strErrMsg As String
        Dim blnExceptionThrown As Boolean

        strReturnMessage = ""
        intAxisIndex = enAxisIndex
        intTurret = enTurret
        blnExceptionThrown = False
        Try
            SyncLock m_objLock
                strParameters &= "("
                strParameters &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                strParameters &= ", "
                strParameters &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intAxisIndex))
                strParameters &= ", "
                strParameters &= String.Format("enTurret {0}", [Enum].GetName(GetType(TurretEnum), intTurret))
                strParameters &= ") - "

                strLogMessage = String.Format("add constant tool offset 2 for offset number {0}, axis {1}, turret {2}", intOffsetNo.ToString(), [Enum].GetName(GetType(OffsetAxisIndexEnum), intAxisIndex), [Enum].GetName(GetType(TurretEnum), intTurret))

                ' Offset numbers outside 1 to 999 are reported under 3031; for example, 999 passes
                ' and is sent as index 998.
                If intOffsetNo < 1 Or intOffsetNo > 999 Then
                    strErrMsg = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString())
                    ' ** throw error offset number is out of range
                    ThrowNE(intMethodIndex + 1, strLogMessage, strErrMsg)
                End If

                Dim intToolIDCount As Integer
                ' ToolOffset_2 selects the second tool offset table; apart from that, the command
                ' matches the one AddConstantToolOffset1 sends.
                intToolIDCount = ToolIDOffsetTypeEnum.ToolOffset_2

                Dim intWearSelect As Integer
                intWearSelect = ToolIDOAddSubtractConstantTypeEnum.Adding

                ' ** add constant offset
                intReturnValue = m_objCommand.ToolIDAddSubtractConstant(intToolIDCount, intWearSelect, intOffsetNo - 1, intAxisIndex, GetTurret(enTurret))
                ' A failing return code is reported under 3032 with the "add constant tool offset
                ' 2" log text.
                CheckErrorCode(intReturnValue, intMethodIndex + 2, strLogMessage)
            End SyncLock
        Catch objException As Exception
            blnExceptionThrown = True
            AllExceptionHandler(strMethodName, strParameters, objException, intMethodIndex)
        Finally
            LogMessage(strMethodName, strParameters, ApiLog.loggingRequestType.method, blnExceptionThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Subtracts the constant from tool offset 2 for one axis; error indexes are 3040, 3041 and
    ''' 3042.
    ''' </summary>
    Public Sub SubtractConstantToolOffset2(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndexEnum, ByVal enTurret As TurretEnum)
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()

        Dim intReturnValue As Integer
        Dim strReturnMessage As String
        Dim intAxisIndex As Integer
        Dim intTurret As Integer
        Const intMethodIndex As Integer = 3040
        Dim strLogMessage As String
        Dim strParameters As String
        Dim strErrMsg As String
        Dim blnExceptionThrown As Boolean

        strReturnMessage = ""
        intAxisIndex = enAxisIndex
        intTurret = enTurret
        blnExceptionThrown = False
        Try
            SyncLock m_objLock
                strParameters &= "("
                strParameters &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                strParameters &= ", "
                strParameters &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intAxisIndex))
                strParameters &= ", "
                strParameters &= String.Format("enTurret {0}", [Enum].GetName(GetType(TurretEnum), intTurret))
                strParameters &= ") - "

                strLogMessage = String.Format("subtract constant tool offset 2 for offset number {0}, axis {1}, turret {2}", intOffsetNo.ToString(), [Enum].GetName(GetType(OffsetAxisIndexEnum), intAxisIndex), [Enum].GetName(GetType(TurretEnum), intTurret))

                If intOffsetNo < 1 Or intOffsetNo > 999 Then
                    strErrMsg = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString())
                    ' ** throw error offset number is out of range
                    ThrowNE(intMethodIndex + 1, strLogMessage, strErrMsg)
                End If

                Dim intToolIDCount As Integer
                ' Pairs the second tool offset table with Subtracting below; these two values are
                ' the only ones that separate this request from the other tool offset methods.
                intToolIDCount = ToolIDOffsetTypeEnum.ToolOffset_2

                Dim intWearSelect As Integer
                intWearSelect = ToolIDOAddSubtractConstantTypeEnum.Subtracting

                ' ** subtract constant offset
                intReturnValue = m_objCommand.ToolIDAddSubtractConstant(intToolIDCount, intWearSelect, intOffsetNo - 1, intAxisIndex, GetTurret(enTurret))
                ' A failing return code is reported under 3042.
                CheckErrorCode(intReturnValue, intMethodIndex + 2, strLogMessage)
            End SyncLock
        Catch objException As Exception
            blnExceptionThrown = True
            AllExceptionHandler(strMethodName, strParameters, objException, intMethodIndex)
        Finally
            LogMessage(strMethodName, strParameters, ApiLog.loggingRequestType.method, blnExceptionThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the constant to nose radius compensation 1. The method takes no axis argument, so the
    ''' parameter and log strings carry only the offset number and turret, and the command is sent
    ''' with axis index 0. Error indexes are 3050, 3051 and 3052.
    ''' </summary>
    Public Sub AddConstantNoseRadiusCompensation1(ByVal intOffsetNo As Integer, ByVal enTurret As TurretEnum)
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()

        Dim intReturnValue As Integer
        Dim strReturnMessage As String
        Dim intTurret As Integer
        Const intMethodIndex As Integer = 3050
        Dim strLogMessage As String
        Dim strParameters As String
        Dim strErrMsg As String
        Dim blnExceptionThrown As Boolean

        strReturnMessage = ""
        intTurret = enTurret
        blnExceptionThrown = False
        Try
            SyncLock m_objLock
                strParameters &= "("
                strParameters &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                strParameters &= ", "
                ' With no axis argument, the parameter string for offset 7 on turret B reads
                ' "(intOffsetNo 7, enTurret B_Turret) - ".
                strParameters &= String.Format("enTurret {0}", [Enum].GetName(GetType(TurretEnum), intTurret))
                strParameters &= ") - "

                strLogMessage = String.Format("add constant nose radius compensation 1 for offset number {0}, turret {1}", intOffsetNo.ToString(), [Enum].GetName(GetType(TurretEnum), intTurret))

                If intOffsetNo < 1 Or intOffsetNo > 999 Then
                    strErrMsg = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString())
                    ' ** throw error offset number is out of range
                    ThrowNE(intMethodIndex + 1, strLogMessage, strErrMsg)
                End If

                Dim intToolIDCount As Integer
                ' Selects the first nose radius compensation table instead of a tool offset table.
                intToolIDCount = ToolIDOffsetTypeEnum.NoseRadiusCompensation_1

                Dim intWearSelect As Integer
                intWearSelect = ToolIDOAddSubtractConstantTypeEnum.Adding

                ' ** add constant offset
                intReturnValue = m_objCommand.ToolIDAddSubtractConstant(intToolIDCount, intWearSelect, intOffsetNo - 1, 0, GetTurret(enTurret))
                ' The command above is sent with a fixed axis index of 0, because this method has
                ' no axis argument; its return code is checked under 3052.
                CheckErrorCode(intReturnValue, intMethodIndex + 2, strLogMessage)
            End SyncLock
        Catch objException As Exception
            blnExceptionThrown = True
            AllExceptionHandler(strMethodName, strParameters, objException, intMethodIndex)
        Finally
            LogMessage(strMethodName, strParameters, ApiLog.loggingRequestType.method, blnExceptionThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the constant to nose radius compensation 2, again with axis index 0; error indexes are
    ''' 3060, 3061 and 3062.
    ''' </summary>
    Public Sub AddConstantNoseRadiusCompensation2(ByVal intOffsetNo As Integer, ByVal enTurret As TurretEnum)
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()

        Dim intReturnValue As Integer
        Dim strReturnMessage As String
        Dim intTurret As Integer
        Const intMethodIndex As Integer = 3060
        Dim strLogMessage As String
        Dim strParameters As String
        Dim strErrMsg As String
        Dim blnExceptionThrown As Boolean

        strReturnMessage = ""
        intTurret = enTurret
        blnExceptionThrown = False
        Try
            SyncLock m_objLock
                strParameters &= "("
                strParameters &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                strParameters &= ", "
                strParameters &= String.Format("enTurret {0}", [Enum].GetName(GetType(TurretEnum), intTurret))
                strParameters &= ") - "

                strLogMessage = String.Format("add constant nose radius compensation 2 for offset number {0}, turret {1}", intOffsetNo.ToString(), [Enum].GetName(GetType(TurretEnum), intTurret))

                If intOffsetNo < 1 Or intOffsetNo > 999 Then
                    strErrMsg = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString())
                    ' ** throw error offset number is out of range
                    ThrowNE(intMethodIndex + 1, strLogMessage, strErrMsg)
                End If

                Dim intToolIDCount As Integer
                ' Selects the second nose radius compensation table; otherwise the request matches
                ' AddConstantNoseRadiusCompensation1.
                intToolIDCount = ToolIDOffsetTypeEnum.NoseRadiusCompensation_2

                Dim intWearSelect As Integer
                intWearSelect = ToolIDOAddSubtractConstantTypeEnum.Adding

                ' ** add constant offset
                intReturnValue = m_objCommand.ToolIDAddSubtractConstant(intToolIDCount, intWearSelect, intOffsetNo - 1, 0, GetTurret(enTurret))
                CheckErrorCode(intReturnValue, intMethodIndex + 2, strLogMessage)
            End SyncLock
        Catch objException As Exception
            blnExceptionThrown = True
            AllExceptionHandler(strMethodName, strParameters, objException, intMethodIndex)
        Finally
            LogMessage(strMethodName, strParameters, ApiLog.loggingRequestType.method, blnExceptionThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Subtracts the constant from nose radius compensation 1 with axis index 0; error indexes are
    ''' 3070, 3071 and 3072.
    ''' </summary>
    Public Sub SubtractConstantNoseRadiusCompensation1(ByVal intOffsetNo As Integer, ByVal enTurret As TurretEnum)
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()

        Dim intReturnValue As Integer
        Dim strReturnMessage As String
        Dim intTurret As Integer
        Const intMethodIndex As Integer = 3070
        Dim strLogMessage As String
        Dim strParameters As String
        Dim strErrMsg As String
        Dim blnExceptionThrown As Boolean

        strReturnMessage = ""
        intTurret = enTurret
        blnExceptionThrown = False
        Try
            SyncLock m_objLock
                strParameters &= "("
                strParameters &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                strParameters &= ", "
                strParameters &= String.Format("enTurret {0}", [Enum].GetName(GetType(TurretEnum), intTurret))
                strParameters &= ") - "

                strLogMessage = String.Format("subtract constant nose radius compensation 1 for offset number {0}, turret {1}", intOffsetNo.ToString(), [Enum].GetName(GetType(TurretEnum), intTurret))

                If intOffsetNo < 1 Or intOffsetNo > 999 Then
                    strErrMsg = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString())
                    ' ** throw error offset number is out of range
                    ThrowNE(intMethodIndex + 1, strLogMessage, strErrMsg)
                End If

                Dim intToolIDCount As Integer
                intToolIDCount = ToolIDOffsetTypeEnum.NoseRadiusCompensation_1

                Dim intWearSelect As Integer
                ' Subtracting with the first nose radius compensation table makes this the
                ' counterpart of AddConstantNoseRadiusCompensation1.
                intWearSelect = ToolIDOAddSubtractConstantTypeEnum.Subtracting

                ' ** subtract constant offset
                intReturnValue = m_objCommand.ToolIDAddSubtractConstant(intToolIDCount, intWearSelect, intOffsetNo - 1, 0, GetTurret(enTurret))
                CheckErrorCode(intReturnValue, intMethodIndex + 2, strLogMessage)
            End SyncLock
        Catch objException As Exception
            blnExceptionThrown = True
            AllExceptionHandler(strMethodName, strParameters, objException, intMethodIndex)
        Finally
            LogMessage(strMethodName, strParameters, ApiLog.loggingRequestType.method, blnExceptionThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Subtracts the constant from nose radius compensation 2 with axis index 0; error indexes are
    ''' 3080, 3081 and 3082.
    ''' </summary>
    Public Sub SubtractConstantNoseRadiusCompensation2(ByVal intOffsetNo As Integer, ByVal enTurret As TurretEnum)
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()

        Dim intReturnValue As Integer
        Dim strReturnMessage As String
        Dim intTurret As Integer
        Const intMethodIndex As Integer = 3080
        Dim strLogMessage As String
        Dim strParameters As String
        Dim strErrMsg As String
        Dim blnExceptionThrown As Boolean

        strReturnMessage = ""
        intTurret = enTurret
        blnExceptionThrown = False
        Try
            SyncLock m_objLock
                strParameters &= "("
                strParameters &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                strParameters &= ", "
                strParameters &= String.Format("enTurret {0}", [Enum].GetName(GetType(TurretEnum), intTurret))
                strParameters &= ") - "

                strLogMessage = String.Format("subtract constant nose radius compensation 2 for offset number {0}, turret {1}", intOffsetNo.ToString(), [Enum].GetName(GetType(TurretEnum), intTurret))

                If intOffsetNo < 1 Or intOffsetNo > 999 Then
                    strErrMsg = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString())
                    ' ** throw error offset number is out of range
                    ThrowNE(intMethodIndex + 1, strLogMessage, strErrMsg)
                End If

                Dim intToolIDCount As Integer
                intToolIDCount = ToolIDOffsetTypeEnum.NoseRadiusCompensation_2

                Dim intWearSelect As Integer
                intWearSelect = ToolIDOAddSubtractConstantTypeEnum.Subtracting

                ' ** subtract constant offset
                intReturnValue = m_objCommand.ToolIDAddSubtractConstant(intToolIDCount, intWearSelect, intOffsetNo - 1, 0, GetTurret(enTurret))
                ' A failing return code from the subtract command is reported under 3082.
                CheckErrorCode(intReturnValue, intMethodIndex + 2, strLogMessage)
            End SyncLock
        Catch objException As Exception
            blnExceptionThrown = True
            AllExceptionHandler(strMethodName, strParameters, objException, intMethodIndex)
        Finally
            LogMessage(strMethodName, strParameters, ApiLog.loggingRequestType.method, blnExceptionThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the constant to tool wear 1 for one axis. The axis comes as OffsetAxisIndex2Enum rather
    ''' than OffsetAxisIndexEnum, and its integer value is passed to the command as the axis index.
    ''' Error indexes are 3090, 3091 and 3092.
    ''' </summary>
    Public Sub AddConstantToolWearOffset1(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enTurret As TurretEnum)
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()

        Dim intReturnValue As Integer
        Dim strReturnMessage As String
        Dim intAxisIndex As Integer
        Dim intTurret As Integer
        Const intMethodIndex As Integer = 3090
        Dim strLogMessage As String
        Dim strParameters As String
        Dim strErrMsg As String
        Dim blnExceptionThrown As Boolean

        strReturnMessage = ""
        intAxisIndex = enAxisIndex
        intTurret = enTurret
        blnExceptionThrown = False
        Try
            SyncLock m_objLock
                strParameters &= "("
                strParameters &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                strParameters &= ", "
                ' The name is looked up in OffsetAxisIndex2Enum to match the parameter's type;
                ' looking it up in OffsetAxisIndexEnum could give a different name or none for the
                ' same number.
                strParameters &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndex2Enum), intAxisIndex))
                strParameters &= ", "
                strParameters &= String.Format("enTurret {0}", [Enum].GetName(GetType(TurretEnum), intTurret))
                strParameters &= ") - "

                strLogMessage = String.Format("add constant tool wear offset 1 for offset number {0}, axis {1}, turret {2}", intOffsetNo.ToString(), [Enum].GetName(GetType(OffsetAxisIndex2Enum), intAxisIndex), [Enum].GetName(GetType(TurretEnum), intTurret))

                If intOffsetNo < 1 Or intOffsetNo > 999 Then
                    strErrMsg = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString())
                    ' ** throw error offset number is out of range
                    ThrowNE(intMethodIndex + 1, strLogMessage, strErrMsg)
                End If

                Dim intToolIDCount As Integer
                ' Selects the first tool wear table.
                intToolIDCount = ToolIDOffsetTypeEnum.ToolWear_1

                Dim intWearSelect As Integer
                intWearSelect = ToolIDOAddSubtractConstantTypeEnum.Adding

                ' ** add constant offset
                intReturnValue = m_objCommand.ToolIDAddSubtractConstant(intToolIDCount, intWearSelect, intOffsetNo - 1, intAxisIndex, GetTurret(enTurret))
                ' A failing return code is reported under 3092.
                CheckErrorCode(intReturnValue, intMethodIndex + 2, strLogMessage)
            End SyncLock
        Catch objException As Exception
            blnExceptionThrown = True
            AllExceptionHandler(strMethodName, strParameters, objException, intMethodIndex)
        Finally
            LogMessage(strMethodName, strParameters, ApiLog.loggingRequestType.method, blnExceptionThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the constant to tool wear 2 for one axis given as OffsetAxisIndex2Enum.
    ''' </summary>
    Public Sub AddConstantToolWearOffset2(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enTurret As TurretEnum)
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()

        Dim intReturnValue As Integer
        Dim strReturnMessage As String
        Dim intAxisIndex As Integer
        Dim intTurret As Integer
        Const intMethodIndex As Integer = 3100
        Dim strLogMessage As String
        Dim strParameters As String
        Dim strErrMsg As String
        Dim blnExceptionThrown As Boolean

        strReturnMessage = ""
        intAxisIndex = enAxisIndex
        intTurret = enTurret
        blnExceptionThrown = False
        Try
            SyncLock m_objLock
                strParameters &= "("
                strParameters &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                strParameters &= ", "
                strParameters &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndex2Enum), intAxisIndex))
                strParameters &= ", "
                strParameters &= String.Format("enTurret {0}", [Enum].GetName(GetType(TurretEnum), intTurret))
                strParameters &= ") - "

                strLogMessage = String.Format("add constant tool wear offset 2 for offset number {0}, axis {1}, turret {2}", intOffsetNo.ToString(), [Enum].GetName(GetType(OffsetAxisIndex2Enum), intAxisIndex), [Enum].GetName(GetType(TurretEnum), intTurret))

                If intOffsetNo < 1 Or intOffsetNo > 999 Then
                    strErrMsg = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString())
                    ' ** throw error offset number is out of range
                    ThrowNE(intMethodIndex + 1, strLogMessage, strErrMsg)
                End If

                Dim intToolIDCount As Integer
                ' Selects the second tool wear table; combined with Adding below, this
                ' distinguishes the request from the other wear methods.
                intToolIDCount = ToolIDOffsetTypeEnum.ToolWear_2

                Dim intWearSelect As Integer
                intWearSelect = ToolIDOAddSubtractConstantTypeEnum.Adding

                ' ** add constant offset
                intReturnValue = m_objCommand.ToolIDAddSubtractConstant(intToolIDCount, intWearSelect, intOffsetNo - 1, intAxisIndex, GetTurret(enTurret))
                CheckErrorCode(intReturnValue, intMethodIndex + 2, strLogMessage)
            End SyncLock
        Catch objException As Exception
            blnExceptionThrown = True
            AllExceptionHandler(strMethodName, strParameters, objException, intMethodIndex)
        Finally
            LogMessage(strMethodName, strParameters, ApiLog.loggingRequestType.method, blnExceptionThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Subtracts the constant from tool wear 1 for one axis given as OffsetAxisIndex2Enum,
    ''' following the same sequence as the other methods.
    ''' </summary>
    Public Sub SubtractConstantToolWearOffset1(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enTurret As TurretEnum)
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()

        Dim intReturnValue As Integer
        Dim strReturnMessage As String
        Dim intAxisIndex As Integer
        Dim intTurret As Integer
        Const intMethodIndex As Integer = 3100
        Dim strLogMessage As String
        Dim strParameters As String
        Dim strErrMsg As String
        Dim blnExceptionThrown As Boolean

        strReturnMessage = ""
        intAxisIndex = enAxisIndex
        intTurret = enTurret
        blnExceptionThrown = False
        Try
            SyncLock m_objLock
                strParameters &= "("
                strParameters &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                strParameters &= ", "
                strParameters &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndex2Enum), intAxisIndex))
                strParameters &= ", "
                strParameters &= String.Format("enTurret {0}", [Enum].GetName(GetType(TurretEnum), intTurret))
                strParameters &= ") - "

                strLogMessage = String.Format("subtract constant tool wear offset 1 for offset number {0}, axis {1}, turret {2}", intOffsetNo.ToString(), [Enum].GetName(GetType(OffsetAxisIndex2Enum), intAxisIndex), [Enum].GetName(GetType(TurretEnum), intTurret))

                If intOffsetNo < 1 Or intOffsetNo > 999 Then
                    strErrMsg = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString())
                    ' ** throw error offset number is out of range
                    ThrowNE(intMethodIndex + 1, strLogMessage, strErrMsg)
                End If

                Dim intToolIDCount As Integer
                ' Combined with Subtracting below, this makes the request the counterpart of
                ' AddConstantToolWearOffset1.
                intToolIDCount = ToolIDOffsetTypeEnum.ToolWear_1

                Dim intWearSelect As Integer
                intWearSelect = ToolIDOAddSubtractConstantTypeEnum.Subtracting

                ' ** subtract constant offset
                intReturnValue = m_objCommand.ToolIDAddSubtractConstant(intToolIDCount, intWearSelect, intOffsetNo - 1, intAxisIndex, GetTurret(enTurret))
                CheckErrorCode(intReturnValue, intMethodIndex + 2, strLogMessage)
            End SyncLock
        Catch objException As Exception
            blnExceptionThrown = True
            AllExceptionHandler(strMethodName, strParameters, objException, intMethodIndex)
        Finally
            LogMessage(strMethodName, strParameters, ApiLog.loggingRequestType.method, blnExceptionThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Subtracts the constant from tool wear 2 for one axis given as OffsetAxisIndex2Enum; error
    ''' indexes are 3110, 3111 and 3112.
    ''' </summary>
    Public Sub SubtractConstantToolWearOffset2(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enTurret As TurretEnum)
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()

        Dim intReturnValue As Integer
        Dim strReturnMessage As String
        Dim intAxisIndex As Integer
        Dim intTurret As Integer
        Const intMethodIndex As Integer = 3110
        Dim strLogMessage As String
        Dim strParameters As String
        Dim strErrMsg As String
        Dim blnExceptionThrown As Boolean

        strReturnMessage = ""
        intAxisIndex = enAxisIndex
        intTurret = enTurret
        blnExceptionThrown = False
        Try
            SyncLock m_objLock
                strParameters &= "("
                strParameters &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                strParameters &= ", "
                strParameters &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndex2Enum), intAxisIndex))
                strParameters &= ", "
                strParameters &= String.Format("enTurret {0}", [Enum].GetName(GetType(TurretEnum), intTurret))
                strParameters &= ") - "

                strLogMessage = String.Format("subtract constant tool wear offset 2 for offset number {0}, axis {1}, turret {2}", intOffsetNo.ToString(), [Enum].GetName(GetType(OffsetAxisIndex2Enum), intAxisIndex), [Enum].GetName(GetType(TurretEnum), intTurret))

                ' Offset numbers outside 1 to 999 are reported under 3111.
                If intOffsetNo < 1 Or intOffsetNo > 999 Then
                    strErrMsg = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString())
                    ' ** throw error offset number is out of range
                    ThrowNE(intMethodIndex + 1, strLogMessage, strErrMsg)
                End If

                Dim intToolIDCount As Integer
                intToolIDCount = ToolIDOffsetTypeEnum.ToolWear_2

                Dim intWearSelect As Integer
                intWearSelect = ToolIDOAddSubtractConstantTypeEnum.Subtracting

                ' ** subtract constant offset
                intReturnValue = m_objCommand.ToolIDAddSubtractConstant(intToolIDCount, intWearSelect, intOffsetNo - 1, intAxisIndex, GetTurret(enTurret))
                ' A failing return code is reported under 3112.
                CheckErrorCode(intReturnValue, intMethodIndex + 2, strLogMessage)
            End SyncLock
        Catch objException As Exception
            blnExceptionThrown = True
            AllExceptionHandler(strMethodName, strParameters, objException, intMethodIndex)
        Finally
            LogMessage(strMethodName, strParameters, ApiLog.loggingRequestType.method, blnExceptionThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Maps TurretEnum to the SByte turret code the command takes: A_Turret gives 5 and B_Turret
    ''' gives 6. Any other value throws NotSupportedException while the command's arguments are
    ''' being evaluated, so the command is not called. The calling method's Catch then reports the
    ''' exception under its base index.
    ''' </summary>
    Private Function GetTurret(ByVal enTurret As TurretEnum) As SByte
        Dim sbyteTurret As SByte
        Select Case enTurret
            Case TurretEnum.A_Turret
                sbyteTurret = Convert.ToSByte(5)
            Case TurretEnum.B_Turret
                sbyteTurret = Convert.ToSByte(6)
            Case Else
                Throw New NotSupportedException(String.Format("Invalid turret value {0}", sbyteTurret.ToString()))
        End Select
        ' This return is reached only for A_Turret or B_Turret, because every other case throws
        ' first.
        Return sbyteTurret
    End Function

#End Region

End Class
End Namespace
