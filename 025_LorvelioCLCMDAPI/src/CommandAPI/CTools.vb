Option Strict On
Option Explicit On

Imports Lorvelio.Interop
Imports Lorvelio.CLCMDAPI.Config
Imports Lorvelio.CLCMDAPI.Enumerations
Imports Lorvelio.CLCMDAPI.Exceptions

Namespace CommandAPI

    ''' <summary>
    ''' Exposes the tool offset, nose radius compensation and tool wear commands of the command
    ''' object held in CBase, plus the data unit setting. Every method except SetDataUnit follows
    ''' one pattern: build parameter text for the exit log, check the offset number against 1..999,
    ''' pass it zero-based as a Short to a command on INCLCommand, and hand the command's return
    ''' code to CheckErrorCode. Error source codes come in blocks of ten per method, from 3000 to
    ''' 3150: the base goes to AllExceptionHandler, +1 marks an out-of-range offset number and +2
    ''' goes with the command's return code.
    ''' </summary>
    Public Class CTools : Inherits CBase

        ''' <summary>
        ''' Declared Shared, so one lock covers all CTools instances. Commands issued through two
        ''' different CTools objects still wait for each other, not just calls on the same object.
        ''' </summary>
        Private Shared m_objLock As Object = New Object

#Region "New Sub..."

        ''' <summary>
        ''' Start tool class object .
        ''' </summary>
        ''' <remarks></remarks>
        Sub New()
            ' Hands the class identifier constant and the name "CTools" to CBase. No logging name
            ' is given here, so logging uses whatever CBase does when none is supplied.
            MyBase.New(CTOOLS_CLASS_ID, "CTools")
        End Sub

        ''' <summary>Initializes the tool class object with the given parameter.</summary>
        ''' <param name="strLoggingName">Set the logging file name based on the information of the given parameter </param>
        ''' <remarks></remarks>
        Sub New(ByVal strLoggingName As String)
            ' Same as the parameterless constructor, but also forwards strLoggingName to CBase,
            ' which the doc comment says determines the log file name.
            MyBase.New(CTOOLS_CLASS_ID, "CTools", strLoggingName)
        End Sub

#End Region

#Region "Tool Functions"

        ''' <summary>
        ''' Set the engineering unit to inch or metric. Default is metric.
        ''' </summary>
        ''' <param name="enValue"></param>
        ''' <remarks></remarks>
        Sub SetDataUnit(ByVal enValue As DataUnitEnum)
            ' STR_METHOD_NAME labels the exit log entry and the exception report for this method.
            ' INT_SOURCE 3000 starts this class's code range, and an unknown unit is reported with
            ' 3001.
            Const STR_METHOD_NAME As String = "SetDataUnit"
            Const INT_SOURCE As Integer = 3000
            ' Defaults to False, so the exit log marks the call as failed only when the Catch
            ' block has run.
            Dim blnError As Boolean
            Dim strEventMessage As String
            Dim strLogMessage As String = ""
            Dim strMessage As String = ""
            ' The enum is widened to Integer so that [Enum].GetName can look up its name. For a
            ' value with no defined member, GetName returns Nothing and the formatted text shows
            ' an empty name.
            Dim intRet As Integer = CInt(enValue)
            Try
                ' Taking the shared lock makes the write to m_intDataUnit wait until any tool
                ' command running on any CTools instance has finished.
                SyncLock m_objLock
                    ' strEventMessage starts as Nothing, and VB's & treats Nothing as an empty
                    ' string, so the first append gives "(". For DataUnitEnum.Inch the finished
                    ' text is "(enValue Inch) - ".
                    strEventMessage &= "("
                    strEventMessage &= String.Format("enValue {0}", [Enum].GetName(GetType(DataUnitEnum), intRet))
                    strEventMessage &= ") - "
                    strMessage = String.Format("Set data unit value = {0}", [Enum].GetName(GetType(DataUnitEnum), intRet))
                    ' Inch stores 1 and Metric stores 0 in the inherited m_intDataUnit. Any other
                    ' integer cast into the enum leaves the stored unit unchanged and goes to
                    ' ThrowNE.
                    Select Case enValue
                        Case DataUnitEnum.Inch
                            m_intDataUnit = 1
                        Case DataUnitEnum.Metric
                            m_intDataUnit = 0
                        Case Else
                            strLogMessage = String.Format("{0}", "Invalid data unit")
                            ' Source 3001 marks an unknown unit. strMessage, such as "Set data
                            ' unit value = " with an empty name, is passed together with the fixed
                            ' text "Invalid data unit".
                            ThrowNE(INT_SOURCE + 1, strMessage, strLogMessage)
                    End Select
                End SyncLock
            Catch ex As Exception
                ' Any exception raised inside the lock arrives here, including one raised by
                ' ThrowNE. SyncLock has already released the lock, so AllExceptionHandler and the
                ' exit log run unlocked and may interleave with other threads' entries.
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                ' Runs on success and failure alike. It writes one exit entry with the parameter
                ' text and the blnError flag, so the log shows which arguments a failed call had.
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Add constant tool offset.
        ''' </summary>
        ''' <param name="intOffsetNo">offset number to add value <1 to 999>. </param>
        ''' <param name="enAxisIndex">axsis</param>
        ''' <param name="enSubSystem">subsystem number <1 to 8></param>
        ''' <remarks></remarks>
        Sub AddConstantToolOffset(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndexEnum, ByVal enSubSystem As SubSystemEnum)
            Const STR_METHOD_NAME As String = "AddConstantToolOffset"
            ' Code 3010 goes to AllExceptionHandler, 3011 marks an offset number outside 1..999,
            ' and 3012 goes to CheckErrorCode along with the command's return code.
            Const INT_SOURCE As Integer = 3010
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intRet, intOffsetAxis, intsubSystem As Integer
            strLogMessage = ""
            ' Enum arguments are widened to Integer once here. The integers serve both the GetName
            ' lookups for the log text and the narrowing to SByte for the command call.
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            Try
                SyncLock m_objLock
                    ' The parameter text is built before any check, so the Finally log still shows
                    ' the arguments when the range check or the command fails. For offset 5 it
                    ' begins "(intOffsetNo 5, enAxisIndex ".
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ") - "
                    ' strLogMessage describes the requested operation in words. It is passed as
                    ' context to ThrowNE and CheckErrorCode, so a failure report names the offset,
                    ' axis and subsystem involved.
                    strLogMessage = String.Format("add constant tool offset for offset number {0}, axis {1}, sub system {2}", intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    ' Both bounds are inclusive: 1 and 999 pass, while 0, negative numbers and
                    ' 1000 lead to ThrowNE with 3011. The check runs before the number is narrowed
                    ' to Short, so the subtraction below only sees valid offsets.
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    ' OffsetTypeEnum.ToolOffset selects which table the shared
                    ' ToolOffsetAddConstant command changes. The nose radius and wear methods send
                    ' the same command with a different type value.
                    Dim intOption As Integer = OffsetTypeEnum.ToolOffset
                    ' The offset number goes to the command zero-based: offset 1 becomes 0 and
                    ' offset 999 becomes 998. Axis and subsystem are narrowed with CSByte, which
                    ' raises OverflowException outside -128..127. The DirectCast raises
                    ' InvalidCastException if m_objCommand does not implement INCLCommand. Either
                    ' exception ends in the Catch with code 3010.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetAddConstant(CType(intOption, SByte), CType(intOffsetNo - 1, Short), CSByte(intOffsetAxis), CSByte(GetSubSystem(enSubSystem)))
                    ' The command reports its outcome only through the Integer it returns. This
                    ' call to CheckErrorCode, with code 3012, is where that result is examined.
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Add constant nose radius compensation.
        ''' </summary>
        ''' <param name="intOffsetNo">offset number to add value <1 to 999>.</param>
        ''' <param name="enAxisIndex">axis index</param>
        ''' <param name="enSubSystem">subsystem number <1 to 8></param>
        ''' <remarks></remarks>
        Sub AddConstantNoseRadiusCompensation(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enSubSystem As SubSystemEnum)
            Const STR_METHOD_NAME As String = "AddConstantNoseRadiusCompensation"
            ' Code 3020 is the base for this method: 3021 marks an offset outside 1..999 and 3022
            ' goes with the return code of ToolOffsetAddConstant.
            Const INT_SOURCE As Integer = 3020
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intRet, intOffsetAxis, intsubSystem As Integer
            strLogMessage = ""
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            Try
                SyncLock m_objLock
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intToolOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ") - "
                    strLogMessage = String.Format("add constant nose radius compensation for offset number {0}, axis {1}, sub system {2}", intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    ' Same inclusive 1..999 bounds as the other offset methods. Offset 0 or 1000
                    ' leads to ThrowNE with 3021 before anything reaches the command.
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    ' The only value that separates this call from AddConstantToolOffset is
                    ' NoseRadiusCompensation. The command, the zero-based offset and the
                    ' conversions are otherwise identical.
                    Dim intOption As Integer = OffsetTypeEnum.NoseRadiusCompensation
                    ' The axis here comes from OffsetAxisIndex2Enum but is narrowed with CSByte
                    ' exactly like the tool offset axis. Offset 12 is sent as Short 11.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetAddConstant(CType(intOption, SByte), CType(intOffsetNo - 1, Short), CSByte(intOffsetAxis), CSByte(GetSubSystem(enSubSystem)))
                    ' Code 3022 travels with the command's return code.
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Add constant tool wear.
        ''' </summary>
        ''' <param name="intOffsetNo">offset number to add <1 to 999></param>
        ''' <param name="enAxisIndex">axis index</param>
        ''' <param name="enSubSystem">subsystem number <1 to 8> </param>
        ''' <remarks></remarks>
        Sub AddConstantToolWear(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enSubSystem As SubSystemEnum)
            Const STR_METHOD_NAME As String = "AddConstantToolWear"
            ' Code 3030 is the base: 3031 marks a bad offset number and 3032 goes with the command
            ' result.
            Const INT_SOURCE As Integer = 3030
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intRet, intOffsetAxis, intsubSystem As Integer
            strLogMessage = ""
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            Try
                SyncLock m_objLock
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ") - "
                    strLogMessage = String.Format("add constant tool wear for offset number {0},axis {1}, sub system {2}", intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    ' Offsets 1 through 999 pass. Anything else goes to ThrowNE with 3031 before
                    ' the command is built.
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    ' ToolWear selects the wear table for the same ToolOffsetAddConstant command
                    ' used by the two add methods above.
                    Dim intOption As Integer = OffsetTypeEnum.ToolWear
                    ' Offset 1 is sent as 0. The subsystem passes through GetSubSystem before
                    ' being narrowed to SByte, so the command never receives the raw enum value.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetAddConstant(CType(intOption, SByte), CType(intOffsetNo - 1, Short), CSByte(intOffsetAxis), CSByte(GetSubSystem(enSubSystem)))
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' subtract constant tool offset 
        ''' </summary>
        ''' <param name="intOffsetNo">offset number to change <1 to 999>.</param>
        ''' <param name="enAxisIndex">axis index</param>
        ''' <param name="enSubSystem">subsystem number <1 to 8> </param>
        ''' <remarks></remarks>
        Sub SubtractConstantToolOffset(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndexEnum, ByVal enSubSystem As SubSystemEnum)
            Const STR_METHOD_NAME As String = "SubtractConstantToolOffset"
            ' Code 3040 is the base for the subtract counterpart of AddConstantToolOffset: 3041
            ' marks a range failure and 3042 goes with the command result.
            Const INT_SOURCE As Integer = 3040
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intRet, intOffsetAxis, intsubSystem As Integer
            strLogMessage = ""
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            Try
                SyncLock m_objLock
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ") - "
                    strLogMessage = String.Format("substract constant tool offset for offset number {0}, axis {1}, sub system {2}", intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    ' Same inclusive 1..999 bounds as the add methods. A failure here reports
                    ' 3041.
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    ' ToolOffset combined with ToolOffsetSubtractConstant mirrors
                    ' AddConstantToolOffset. Only the command differs, and the type, offset and
                    ' axis conversions match.
                    Dim intOption As Integer = OffsetTypeEnum.ToolOffset
                    ' Offset 999 is sent as Short 998. CSByte overflow or a failed DirectCast ends
                    ' in the Catch with 3040.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetSubtractConstant(CType(intOption, SByte), CType(intOffsetNo - 1, Short), CSByte(intOffsetAxis), CSByte(GetSubSystem(enSubSystem)))
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Substract constant nose radius compensation.
        ''' </summary>
        ''' <param name="intOffsetNo">offset number to subtract <1 to 999></param>
        ''' <param name="enAxisIndex">axis index</param>
        ''' <param name="enSubSystem">subsystem number <1 to 8></param>
        ''' <remarks></remarks>
        Sub SubtractConstantNoseRadiusCompensation(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enSubSystem As SubSystemEnum)
            Const STR_METHOD_NAME As String = "SubtractConstantNoseRadiusCompensation"
            ' Code 3050 is the base: 3051 marks a bad offset number and 3052 goes with the return
            ' code of ToolOffsetSubtractConstant.
            Const INT_SOURCE As Integer = 3050
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intRet, intOffsetAxis, intsubSystem As Integer
            strLogMessage = ""
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            Try
                SyncLock m_objLock
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ") - "
                    strLogMessage = String.Format("substract constant nose radius compensation for offset number {0}, axis {1}, sub system {2}", intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    ' An offset outside 1..999 reaches ThrowNE with 3051, and the subtract command
                    ' is not sent.
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    ' NoseRadiusCompensation with the subtract command mirrors
                    ' AddConstantNoseRadiusCompensation.
                    Dim intOption As Integer = OffsetTypeEnum.NoseRadiusCompensation
                    ' The argument order and conversions match the add variant: type, zero-based
                    ' offset, axis and subsystem, each narrowed.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetSubtractConstant(CType(intOption, SByte), CType(intOffsetNo - 1, Short), CSByte(intOffsetAxis), CSByte(GetSubSystem(enSubSystem)))
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Substract constant tool wear.
        ''' </summary>
        ''' <param name="intOffsetNo">offset number</param>
        ''' <param name="enAxisIndex">axis index</param>
        ''' <param name="enSubSystem">subsystem number <1 to 8></param>
        ''' <remarks></remarks>
        Sub SubtractConstantToolWear(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enSubSystem As SubSystemEnum)
            Const STR_METHOD_NAME As String = "SubtractConstantToolWear"
            ' Code 3060 is the base: 3061 marks a bad offset number and 3062 goes with the
            ' command's return code.
            Const INT_SOURCE As Integer = 3060
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intRet, intOffsetAxis, intsubSystem As Integer
            strLogMessage = ""
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            Try
                SyncLock m_objLock
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ") - "
                    strLogMessage = String.Format("substract constant tool wear for offset number {0},axis {1}, sub system {2}", intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    ' The check applies here as well, even though the doc comment states no range:
                    ' offsets below 1 or above 999 give 3061.
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    ' ToolWear with ToolOffsetSubtractConstant mirrors AddConstantToolWear.
                    Dim intOption As Integer = OffsetTypeEnum.ToolWear
                    ' Offset 50 is sent as Short 49.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetSubtractConstant(CType(intOption, SByte), CType(intOffsetNo - 1, Short), CSByte(intOffsetAxis), CSByte(GetSubSystem(enSubSystem)))
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Geometry caculation. Calculate tool offset value such as TLGA, TLGB, TLGZ or TLOA, TLOB, TLOZ depends on axis index.
        ''' </summary>
        ''' <param name="intOffsetNo">offset number</param>
        ''' <param name="enAxisIndex">axis index</param>
        ''' <param name="enSubSystem">subsystem number <1 to 8></param>
        ''' <param name="dblValue"></param>
        ''' <remarks></remarks>
        Sub CalculateToolOffset(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndexEnum, ByVal enSubSystem As SubSystemEnum, ByVal dblValue As Double)
            Const STR_METHOD_NAME As String = "CalculateToolOffset"
            ' Code 3070 is the base: 3071 marks a bad offset number and 3072 goes with the return
            ' code of ToolOffsetCalculate.
            Const INT_SOURCE As Integer = 3070
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intRet, intOffsetAxis, intsubSystem As Integer
            strLogMessage = ""
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            Try
                SyncLock m_objLock
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ", "
                    ' dblValue appears in both the parameter text and strLogMessage, so the value
                    ' requested is visible in the exit log and in failure context.
                    strEventMessage &= String.Format("dblValue {0}", dblValue.ToString)
                    strEventMessage &= ") - "
                    strLogMessage = String.Format("caculate tool offset value = {0} for offset number {1},axis {2}, sub system {3}", dblValue.ToString, intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    ' ValidateControlType runs before the offset range check. A call that fails
                    ' both checks is therefore reported for the control type first. Among the
                    ' non-obsolete methods, only this one makes that check.
                    ValidateControlType(INT_SOURCE, strLogMessage)
                    ' Offsets outside 1..999 give 3071 and the calculation is not requested.
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    ' No offset type is sent. The command takes the zero-based offset, the
                    ' narrowed axis and subsystem, and the value as text from Double.ToString,
                    ' which follows the current culture. For example, 12.5 is sent as "12.5" where
                    ' the decimal separator is a period.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetCalculate(CType(intOffsetNo - 1, Short), CSByte(intOffsetAxis), CSByte(GetSubSystem(enSubSystem)), dblValue.ToString)
                    ' Code 3072 travels with the calculation command's return code.
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' AutoCalculateToolOffset: same as auto size
        ''' </summary>
        ''' <param name="intOffsetNo"></param>
        ''' <param name="enAxisIndex"></param>
        ''' <param name="enSubSystem"></param>
        ''' <remarks></remarks>
        Sub AutoCalculateToolOffset(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enSubSystem As SubSystemEnum)
            Const STR_METHOD_NAME As String = "AutoCalculateToolOffset"
            ' Code 3080 is the base: 3081 marks a bad offset number and 3082 goes with the return
            ' code of ToolOffsetCalculateOneTouch.
            Const INT_SOURCE As Integer = 3080
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intRet, intOffsetAxis, intsubSystem As Integer
            strLogMessage = ""
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            Try
                SyncLock m_objLock
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ") - "
                    strLogMessage = String.Format("auto caculate tool offset for offset number {0},axis {1}, sub system {2}", intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    ' Same inclusive 1..999 bounds. A failure reports 3081 and skips the one-touch
                    ' command.
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    ' Unlike the add and subtract commands, this one takes the axis as a Short
                    ' rather than an SByte and receives the GetSubSystem result without
                    ' conversion. No value is passed, only the zero-based offset, axis and
                    ' subsystem.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetCalculateOneTouch(CType(intOffsetNo - 1, Short), CType(intOffsetAxis, Short), GetSubSystem(enSubSystem))
                    ' Code 3082 travels with the one-touch command's return code.
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Calculate tool offset from arithmetic value
        ''' </summary>
        ''' <param name="intOffsetNo"></param>
        ''' <param name="enAxisIndex"></param>
        ''' <param name="enSensorDirection"></param>
        ''' <param name="enSubSystem"></param>
        ''' <remarks></remarks>
        Sub MeasureCalculateToolOffset(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enSensorDirection As SensorDirectionEnum, ByVal enSubSystem As SubSystemEnum)
            Const STR_METHOD_NAME As String = "MeasureCalculateToolOffset"
            ' Code 3090 is the base: 3091 marks a bad offset number and 3092 goes with the return
            ' code of ToolOffsetCalculateMeasurement.
            Const INT_SOURCE As Integer = 3090
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intRet, intOffsetAxis, intsubSystem, intSensorDirection As Integer
            strLogMessage = ""
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            ' The sensor direction is widened so its name can go into the parameter text.
            ' strLogMessage below names only offset, axis and subsystem.
            intSensorDirection = enSensorDirection
            Try
                SyncLock m_objLock
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSensorDirection {0}", [Enum].GetName(GetType(SensorDirectionEnum), intSensorDirection))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ") - "
                    strLogMessage = String.Format("measure caculate tool offset for offset number {0},axis {1}, sub system {2}", intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    ' Offsets outside 1..999 give 3091 before the measurement command is built.
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    ' Axis and sensor direction are both converted to Short, and the GetSubSystem
                    ' result is passed unconverted. Offset 3 is sent as 2.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetCalculateMeasurement(CType(intOffsetNo - 1, Short), CType(intOffsetAxis, Short), CType(enSensorDirection, Short), GetSubSystem(enSubSystem))
                    ' Code 3092 travels with the measurement command's return code.
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' The following functions obsolete in P300 
        ''' </summary>
        ''' <param name="intOffsetNo"></param>
        ''' <param name="enAxisIndex"></param>
        ''' <param name="enSubSystem"></param>
        ''' <param name="enCuttingPosition"></param>
        ''' <remarks></remarks>
        <Obsolete> _
        Sub AddConstantToolOffset(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndexEnum, ByVal enSubSystem As SubSystemEnum, ByVal enCuttingPosition As CuttingPositionEnum)
            ' Shares STR_METHOD_NAME with the three-argument overload, so log entries from the two
            ' are told apart by their codes: 3100 to 3102 here, 3010 to 3012 there.
            Const STR_METHOD_NAME As String = "AddConstantToolOffset"
            Const INT_SOURCE As Integer = 3100
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intOffsetAxis, intsubSystem, intCuttingPosition, intRet As Integer
            strLogMessage = ""
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            ' The cutting position is widened only for its name in the log text. The value sent to
            ' the command comes from GetCuttingPosition below.
            intCuttingPosition = enCuttingPosition
            Try
                SyncLock m_objLock
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enCuttingPosition {0}", [Enum].GetName(GetType(CuttingPositionEnum), intCuttingPosition))
                    strEventMessage &= ") - "
                    strLogMessage = String.Format("add constant tool offset for offset number {0},axis {1}, sub system {2}, and cutting position {3}", intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem), [Enum].GetName(GetType(CuttingPositionEnum), intCuttingPosition))
                    ' Like the other cutting-position overloads, this one validates the control
                    ' type before checking the offset number.
                    ValidateControlType(INT_SOURCE, strLogMessage)
                    ' An offset outside 1..999 gives 3101.
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    Dim intOption As Integer = OffsetTypeEnum.ToolOffset
                    ' The subsystem is converted into a local first. Arguments are then evaluated
                    ' left to right, so GetCuttingPosition runs last, just before
                    ' ToolOffsetAddConstantMulti is called.
                    Dim sSubsystem As SByte = CSByte(GetSubSystem(enSubSystem))
                    ' An invalid cutting position raises NotSupportedException from
                    ' GetCuttingPosition before the command runs. It is reported through the Catch
                    ' with code 3100, not with 3101 or 3102.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetAddConstantMulti(CType(intOption, SByte), CType(intOffsetNo - 1, Short), CSByte(intOffsetAxis), sSubsystem, GetCuttingPosition(enCuttingPosition))
                    ' Code 3102 travels with the return code of the multi command.
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' A call with four arguments binds to this overload and produces a compiler warning naming
        ''' the three-argument replacement. In logs, codes 3110 to 3112 distinguish it from that
        ''' replacement's 3020 to 3022.
        ''' </summary>
        <Obsolete("Use method 'Sub AddConstantNoseRadiusCompensation(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enSubSystem As SubSystemEnum)' instead")> _
        Sub AddConstantNoseRadiusCompensation(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enSubSystem As SubSystemEnum, ByVal enCuttingPosition As CuttingPositionEnum)
            Const STR_METHOD_NAME As String = "AddConstantNoseRadiusCompensation"
            Const INT_SOURCE As Integer = 3110
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intOffsetAxis, intsubSystem, intCuttingPosition, intRet As Integer
            strLogMessage = ""
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            intCuttingPosition = enCuttingPosition
            Try
                SyncLock m_objLock
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enCuttingPosition {0}", [Enum].GetName(GetType(CuttingPositionEnum), intCuttingPosition))
                    strEventMessage &= ") - "
                    strLogMessage = String.Format("add constant nose radius compensation for offset number {0},axis {1}, sub system {2}, and cutting position {3}", intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem), [Enum].GetName(GetType(CuttingPositionEnum), intCuttingPosition))
                    ' The control type is validated first, then the offset number, which reports
                    ' 3111 when outside 1..999.
                    ValidateControlType(INT_SOURCE, strLogMessage)
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    Dim intOption As Integer = OffsetTypeEnum.NoseRadiusCompensation
                    ' The call matches the three-argument version's arguments, with the checked
                    ' cutting position added, and sends them to ToolOffsetAddConstantMulti. Offset
                    ' 1 is sent as 0.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetAddConstantMulti(CType(intOption, SByte), CType(intOffsetNo - 1, Short), CSByte(intOffsetAxis), CSByte(GetSubSystem(enSubSystem)), GetCuttingPosition(enCuttingPosition))
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' A four-argument call gets a compiler warning pointing to the three-argument overload.
        ''' Codes 3120 to 3122 identify this overload's log entries.
        ''' </summary>
        <Obsolete("Use method 'Sub AddConstantToolWear(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enSubSystem As SubSystemEnum)' instead")> _
        Sub AddConstantToolWear(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enSubSystem As SubSystemEnum, ByVal enCuttingPosition As CuttingPositionEnum)
            Const STR_METHOD_NAME As String = "AddConstantToolWear"
            Const INT_SOURCE As Integer = 3120
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intOffsetAxis, intsubSystem, intCuttingPosition, intRet As Integer
            strLogMessage = ""
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            intCuttingPosition = enCuttingPosition
            Try
                SyncLock m_objLock
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enCuttingPosition {0}", [Enum].GetName(GetType(CuttingPositionEnum), intCuttingPosition))
                    strEventMessage &= ") - "
                    strLogMessage = String.Format("add constant tool wear for offset number {0},axis {1}, sub system {2}, and cutting position {3}", intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem), [Enum].GetName(GetType(CuttingPositionEnum), intCuttingPosition))
                    ' The control-type check comes before the offset range check, which reports
                    ' 3121.
                    ValidateControlType(INT_SOURCE, strLogMessage)
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    Dim intOption As Integer = OffsetTypeEnum.ToolWear
                    ' ToolWear with the multi add command. A cutting position outside 0..7 stops
                    ' the call through NotSupportedException, reported with 3120.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetAddConstantMulti(CType(intOption, SByte), CType(intOffsetNo - 1, Short), CSByte(intOffsetAxis), CSByte(GetSubSystem(enSubSystem)), GetCuttingPosition(enCuttingPosition))
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Marked obsolete without a message, so callers see the compiler's default obsolete
        ''' warning. Codes 3130 to 3132 belong to this overload.
        ''' </summary>
        <Obsolete> _
        Sub SubtractConstantToolOffset(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndexEnum, ByVal enSubSystem As SubSystemEnum, ByVal enCuttingPosition As CuttingPositionEnum)
            Const STR_METHOD_NAME As String = "SubtractConstantToolOffset"
            Const INT_SOURCE As Integer = 3130
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intOffsetAxis, intsubSystem, intCuttingPosition, intRet As Integer
            strLogMessage = ""
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            intCuttingPosition = enCuttingPosition
            Try
                SyncLock m_objLock
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enCuttingPosition {0}", [Enum].GetName(GetType(CuttingPositionEnum), intCuttingPosition))
                    strEventMessage &= ") - "
                    strLogMessage = String.Format("substract constant tool offset for offset number {0},axis {1}, sub system {2}, and cutting position {3}", intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem), [Enum].GetName(GetType(CuttingPositionEnum), intCuttingPosition))
                    ' The control type is checked before the offset number. A bad offset reports
                    ' 3131.
                    ValidateControlType(INT_SOURCE, strLogMessage)
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    Dim intOption As Integer = OffsetTypeEnum.ToolOffset
                    ' ToolOffset with ToolOffsetSubtractConstantMulti mirrors the obsolete add
                    ' overload for tool offsets, including the cutting position from
                    ' GetCuttingPosition.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetSubtractConstantMulti(CType(intOption, SByte), CType(intOffsetNo - 1, Short), CSByte(intOffsetAxis), CSByte(GetSubSystem(enSubSystem)), GetCuttingPosition(enCuttingPosition))
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Obsolete without a message. Codes 3140 to 3142 identify entries from this overload.
        ''' </summary>
        <Obsolete> _
        Sub SubtractConstantNoseRadiusCompensation(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enSubSystem As SubSystemEnum, ByVal enCuttingPosition As CuttingPositionEnum)
            Const STR_METHOD_NAME As String = "SubtractConstantNoseRadiusCompensation"
            Const INT_SOURCE As Integer = 3140
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intOffsetAxis, intsubSystem, intCuttingPosition, intRet As Integer
            strLogMessage = ""
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            intCuttingPosition = enCuttingPosition
            Try
                SyncLock m_objLock
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enCuttingPosition {0}", [Enum].GetName(GetType(CuttingPositionEnum), intCuttingPosition))
                    strEventMessage &= ") - "
                    strLogMessage = String.Format("substract constant nose radius compensation for offset number {0},axis {1}, sub system {2}, and cutting position {3}", intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem), [Enum].GetName(GetType(CuttingPositionEnum), intCuttingPosition))
                    ' The control-type check comes first. An offset outside 1..999 then reports
                    ' 3141.
                    ValidateControlType(INT_SOURCE, strLogMessage)
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    Dim intOption As Integer = OffsetTypeEnum.NoseRadiusCompensation
                    ' NoseRadiusCompensation with the subtract multi command. The offset is
                    ' zero-based and the cutting position is range-checked as in the other
                    ' obsolete overloads.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetSubtractConstantMulti(CType(intOption, SByte), CType(intOffsetNo - 1, Short), CSByte(intOffsetAxis), CSByte(GetSubSystem(enSubSystem)), GetCuttingPosition(enCuttingPosition))
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Obsolete without a message. Codes 3150 to 3152, the last block in this class, identify
        ''' its entries.
        ''' </summary>
        <Obsolete> _
        Sub SubtractConstantToolWear(ByVal intOffsetNo As Integer, ByVal enAxisIndex As OffsetAxisIndex2Enum, ByVal enSubSystem As SubSystemEnum, ByVal enCuttingPosition As CuttingPositionEnum)
            Const STR_METHOD_NAME As String = "SubtractConstantToolWear"
            Const INT_SOURCE As Integer = 3150
            Dim blnError As Boolean = False
            Dim strEventMessage, strLogMessage As String
            Dim intOffsetAxis, intsubSystem, intCuttingPosition, intRet As Integer
            strLogMessage = ""
            intOffsetAxis = enAxisIndex
            intsubSystem = enSubSystem
            intCuttingPosition = enCuttingPosition
            Try
                SyncLock m_objLock
                    strEventMessage &= "("
                    strEventMessage &= String.Format("intOffsetNo {0}", intOffsetNo.ToString)
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enAxisIndex {0}", [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enSubSystem {0}", [Enum].GetName(GetType(SubSystemEnum), intsubSystem))
                    strEventMessage &= ", "
                    strEventMessage &= String.Format("enCuttingPosition {0}", [Enum].GetName(GetType(CuttingPositionEnum), intCuttingPosition))
                    strEventMessage &= ") - "
                    strLogMessage = String.Format("substract constant tool wear for offset number {0},axis {1}, sub system {2}, and cutting position {3}", intOffsetNo.ToString, [Enum].GetName(GetType(OffsetAxisIndexEnum), intOffsetAxis), [Enum].GetName(GetType(SubSystemEnum), intsubSystem), [Enum].GetName(GetType(CuttingPositionEnum), intCuttingPosition))
                    ' The control type is validated before the offset range check, which reports
                    ' 3151.
                    ValidateControlType(INT_SOURCE, strLogMessage)
                    If intOffsetNo < 1 Or intOffsetNo > 999 Then
                        Dim strMessage As String = String.Format("Offset number {0} is out of range.", intOffsetNo.ToString)
                        ThrowNE(INT_SOURCE + 1, strLogMessage, strMessage)
                    End If
                    Dim intOption As Integer = OffsetTypeEnum.ToolWear
                    ' ToolWear with the subtract multi command. A failure of GetCuttingPosition or
                    ' CSByte reaches the Catch with code 3150.
                    intRet = DirectCast(m_objCommand, LCMDAPI.INCLCommand).ToolOffsetSubtractConstantMulti(CType(intOption, SByte), CType(intOffsetNo - 1, Short), CSByte(intOffsetAxis), CSByte(GetSubSystem(enSubSystem)), GetCuttingPosition(enCuttingPosition))
                    CheckErrorCode(intRet, INT_SOURCE + 2, strLogMessage)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(STR_METHOD_NAME, strEventMessage, ex, INT_SOURCE)
            Finally
                LogMessage(STR_METHOD_NAME, strEventMessage, ApiLog.loggingRequestType.exit_Renamed, blnError)
            End Try
        End Sub

#End Region

#Region "Private functions"
        ''' <summary>
        ''' Accepts cutting positions 0 through 7 inclusive and returns them unchanged as SByte; for
        ''' example, 7 returns 7. Because the check is on the integer value, an undefined enum value
        ''' inside 0..7 still passes. 8 or -1 raises NotSupportedException with text such as
        ''' "Invalid cutting position 8".
        ''' </summary>
        Private Function GetCuttingPosition(ByVal enCuttingPosition As CuttingPositionEnum) As SByte
            Dim intCuttingPosition As Integer = enCuttingPosition
            If intCuttingPosition < 0 Or intCuttingPosition > 7 Then
                Throw New NotSupportedException(String.Format("Invalid cutting position {0}", intCuttingPosition.ToString))
            End If
            ' After the range check, the value fits in SByte, so this conversion cannot overflow.
            Return CSByte(enCuttingPosition)
        End Function
#End Region

    End Class

End Namespace
