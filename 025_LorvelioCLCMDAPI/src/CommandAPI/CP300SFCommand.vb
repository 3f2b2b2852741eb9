Imports Lorvelio.Interop.P300SLP
Imports Lorvelio.CLCMDAPI.CommandAPI.Base
Imports Lorvelio.CLCMDAPI.API.Constant
Imports Lorvelio.CLCMDAPI.Enumerations

Namespace CommandAPI
    ''' <summary>
    ''' Lists of available function call for P300SF SLP
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class CP300SFCommand
        Inherits CBase
        Implements IP300LSPCommand

#Region " Constants and Variables Decalration "
        ' ------------------------------------------------------------------------------
        ' Private Constant declarations - 
        ' ------------------------------------------------------------------------------
        Private Const m_strClassName As String = "CP300SFCommand"
        Private Const m_intLibraryVersion As Long = 1

        ''' <summary>
        ''' Every command method takes CBase.m_objBaseLock first and then LockApi on this interface.
        ''' Each releases the API lock in its Finally block before leaving the SyncLock.
        ''' </summary>
        Private m_objP300FCommand As ToolApi
        Private Shared m_objLock As New Object

#End Region

#Region " Constructor "
        Sub New()
            MyBase.New(modMain.CP300SFCommand_CLASS_ID, m_strClassName)
            ' The interface is created once per instance. Lock, Unlock and every command method
            ' reuse it for the lifetime of the object.
            m_objP300FCommand = New ToolApi
        End Sub
#End Region

#Region " Public Functions "

        ''' <summary>
        ''' Lock the control message.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Lock() Implements IP300LSPCommand.Lock

            'Ensure that only one thread will be able access control function at a time
            SyncLock CBase.m_objBaseLock

                ' Lock and Unlock skip the interface call when it is Nothing. They take
                ' m_objBaseLock only for the duration of that call, so the API lock stays held
                ' after Lock returns until Unlock is called.
                If Not m_objP300FCommand Is Nothing Then
                    m_objP300FCommand.LockApi()
                End If

            End SyncLock

        End Sub

        ''' <summary>
        ''' Unlock the control message.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Unlock() Implements IP300LSPCommand.Unlock

            'Ensure that only one thread will be able access control function at a time
            SyncLock CBase.m_objBaseLock

                If Not m_objP300FCommand Is Nothing Then
                    m_objP300FCommand.UnLockApi()
                End If

            End SyncLock

        End Sub

        ''' <summary>
        ''' Attach a tool from a Tool Location (Magazine, A, B, C Turret) to an available Tool Location on the spindle or select as current tool.
        ''' </summary>
        ''' <param name="intToolNo">Tool Number</param>
        ''' <param name="intTarget">Desired pot number to be attached on the Tool Location
        ''' <para>Starting pot value from 1</para></param>
        ''' <param name="enToolLocation">Location of tool to be attached</param>
        ''' <remarks></remarks>
        Public Sub AttachTool(ByVal intToolNo As Integer, ByVal intTarget As Integer, ByVal enToolLocation As ToolLocationEnum) Implements IP300LSPCommand.AttachTool

            'Ensure that only one thread will be able access control function at a time
            SyncLock CBase.m_objBaseLock

                Dim intErrorCode As Integer

                'Declare Log information
                Dim strInputParameters As String = ""
                Dim strLoggingInformation As String = ""
                ' MethodBase.ToString yields the signature text, for example "Void
                ' DeleteTool(Int32)". It heads every log line and is passed to
                ' AllExceptionHandler.
                Dim strCurrentMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.ToString
                Dim intCurrentControlNo As Integer

                'Set Current Control Sequence No 
                intCurrentControlNo = 0

                'Reset Exception Control
                Dim bolExceptionCtrl As Boolean = False
                Dim bolLogCtrl As Boolean = False

                ' Every check and control call sits inside this Try. The Finally block therefore
                ' calls UnLockApi and writes the file log on every path, including rejections
                ' raised before LockApi was reached. bolExceptionCtrl tells the log which way the
                ' call ended.
                Try

                    'Set all input parameters
                    strInputParameters += "("
                    strInputParameters += String.Format("intToolNo {0}", intToolNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("intTarget {0}", intTarget.ToString)
                    strInputParameters += ", "
                    ' The parameter text is built before the H1_Turret override below, so the log
                    ' shows the pot the caller passed, not the 1 actually sent. Example:
                    ' "(intToolNo 12, intTarget 3, enToolLocation Magazine) - ".
                    strInputParameters += String.Format("enToolLocation {0}", enToolLocation.ToString)
                    strInputParameters += ") - "

                    'Define Logging Information
                    strLoggingInformation = String.Format("{0}-{1}", strCurrentMethodName, strInputParameters)

                    'Validate Control Type
                    ValidateControlType(ControlTypeEnum.P200, intCurrentControlNo, strLoggingInformation, ValidateLevelEnum.Higher)

                    'Validate Tool Number
                    If ((intToolNo < 1) Or (intToolNo > 9999)) Then
                        Dim strMessage As String
                        strMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                        ' ThrowNE is raised inside the Try, so a rejected tool number is handled
                        ' by the Catch, reported through AllExceptionHandler and logged like a
                        ' control error.
                        ThrowNE(intCurrentControlNo + 1, strLoggingInformation, strMessage)
                    End If

                    'Validate target
                    If enToolLocation = ToolLocationEnum.H1_Turret Then
                        ' For H1_Turret the caller's pot number is overwritten with 1 before any
                        ' range check. A 0 or negative value is therefore accepted for that
                        ' location, and the control always receives pot 1.
                        intTarget = 1
                    ElseIf (intTarget < 1) Then
                        Dim strMessage As String
                        strMessage = String.Format("Pot number {0} is out of range.", intTarget.ToString)
                        ' Only a lower bound is enforced. A pot number above the location's range
                        ' is passed on for the control to reject through its return code.
                        ThrowNE(intCurrentControlNo + 2, strLoggingInformation, strMessage)
                    End If


                    'Get input parameters
                    Dim bytLocation As Byte
                    Dim shtSubSystem As Short
                    ' These mappings throw NotSupportedException for A_Turret, C_Turret and
                    ' A2_Turret, so those locations are rejected before the control is locked. The
                    ' resulting pairs are: Magazine subsystem 22 and location 3, H1_Turret 22 and
                    ' 0, B_Turret 24 and 0.
                    bytLocation = GetToolLocation(enToolLocation)
                    shtSubSystem = GetToolSubSystem(enToolLocation)

                    'Lock API
                    intErrorCode = m_objP300FCommand.LockApi()
                    ' LockApi is called only after every input check has passed, so rejected input
                    ' never holds the control interface.
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 3, strLoggingInformation)

                    'Attach tool
                    intErrorCode = m_objP300FCommand.AttachTool(shtSubSystem, bytLocation, intTarget, intToolNo)
                    ' If this check passes, the thread then sleeps a fixed 250 ms. It still holds
                    ' m_objBaseLock and has not yet called UnLockApi, so no other command reaches
                    ' the control during the wait. A failure at any earlier step skips the wait.
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 4, strLoggingInformation)

                    'Sleep for control response
                    System.Threading.Thread.Sleep(250)
                Catch ex As Exception
                    'Set Exception Control
                    bolExceptionCtrl = True

                    'Call Exception Handler
                    AllExceptionHandler(strCurrentMethodName, strInputParameters, ex, intCurrentControlNo)
                Finally

                    'Always Unlock API, no matter exception is occurred or not
                    m_objP300FCommand.UnLockApi()

                    'Log message
                    LogMessage(strCurrentMethodName, strInputParameters, ApiLog.loggingRequestType.FILE_ONLY, bolExceptionCtrl)
                End Try

            End SyncLock

        End Sub

        ''' <summary>
        ''' Remove all tool data of a specified tool.
        ''' </summary>
        ''' <param name="intToolNo">Tool Number</param>
        ''' <remarks></remarks>
        Public Sub DeleteTool(ByVal intToolNo As Integer) Implements IP300LSPCommand.DeleteTool

            'Ensure that only one thread will be able access control function at a time
            SyncLock CBase.m_objBaseLock

                Dim intErrorCode As Integer

                'Declare Log information
                Dim strInputParameters As String = ""
                Dim strLoggingInformation As String = ""
                Dim strCurrentMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.ToString
                Dim intCurrentControlNo As Integer

                'Set Current Control Sequence No 
                intCurrentControlNo = 0

                'Reset Exception Control
                Dim bolExceptionCtrl As Boolean = False
                Dim bolLogCtrl As Boolean = False

                Try

                    'Set all input parameters
                    strInputParameters += "("
                    ' For intToolNo 5 this builds "(intToolNo 5) - ", and strLoggingInformation
                    ' becomes "Void DeleteTool(Int32)-(intToolNo 5) - ".
                    strInputParameters += String.Format("intToolNo {0}", intToolNo.ToString)
                    strInputParameters += ") - "

                    'Define Logging Information
                    strLoggingInformation = String.Format("{0}-{1}", strCurrentMethodName, strInputParameters)

                    'Validate Control Type
                    ValidateControlType(ControlTypeEnum.P200, intCurrentControlNo, strLoggingInformation, ValidateLevelEnum.Higher)

                    'Validate Tool Number
                    If ((intToolNo < 1) Or (intToolNo > 9999)) Then
                        Dim strMessage As String
                        strMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                        ' Tool numbers are held to 1 to 9999, so the Short conversion below cannot
                        ' overflow (Short holds up to 32767).
                        ThrowNE(intCurrentControlNo + 1, strLoggingInformation, strMessage)
                    End If

                    'Lock API
                    intErrorCode = m_objP300FCommand.LockApi()
                    ' Sequence number 2 is not used in this method. Lock and delete failures carry
                    ' 3 and 4, the same numbers AttachTool uses for those steps.
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 3, strLoggingInformation)

                    'Delete Tool
                    intErrorCode = m_objP300FCommand.DeleteTool(CType(intToolNo, Short))
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 4, strLoggingInformation)

                Catch ex As Exception
                    'Set Exception Control
                    bolExceptionCtrl = True

                    'Call Exception Handler
                    AllExceptionHandler(strCurrentMethodName, strInputParameters, ex, intCurrentControlNo)
                Finally

                    'Always Unlock API, no matter exception is occurred or not
                    m_objP300FCommand.UnLockApi()

                    'Log message
                    LogMessage(strCurrentMethodName, strInputParameters, ApiLog.loggingRequestType.FILE_ONLY, bolExceptionCtrl)
                End Try

            End SyncLock

        End Sub

        ''' <summary>
        ''' Remove all tool data of a specified edge.
        ''' </summary>
        ''' <param name="intToolNo">Tool Number</param>
        ''' <param name="enToolEdge">Tool Edge number to be removed</param>
        ''' <remarks></remarks>
        Public Sub DeleteToolEdge(ByVal intToolNo As Integer, ByVal enToolEdge As ToolEdgeEnum) Implements IP300LSPCommand.DeleteToolEdge

            'Ensure that only one thread will be able access control function at a time
            SyncLock CBase.m_objBaseLock

                Dim intErrorCode As Integer

                'Declare Log information
                Dim strInputParameters As String = ""
                Dim strLoggingInformation As String = ""
                Dim strCurrentMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.ToString
                Dim intCurrentControlNo As Integer

                'Set Current Control Sequence No 
                intCurrentControlNo = 0

                'Reset Exception Control
                Dim bolExceptionCtrl As Boolean = False
                Dim bolLogCtrl As Boolean = False

                Try

                    'Set all input parameters
                    strInputParameters += "("
                    strInputParameters += String.Format("intToolNo {0}", intToolNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enToolEdge {0}", enToolEdge.ToString)
                    strInputParameters += ") - "

                    'Define Logging Information
                    strLoggingInformation = String.Format("{0}-{1}", strCurrentMethodName, strInputParameters)

                    'Validate Control Type
                    ValidateControlType(ControlTypeEnum.P200, intCurrentControlNo, strLoggingInformation, ValidateLevelEnum.Higher)

                    'Validate Tool Number
                    If ((intToolNo < 1) Or (intToolNo > 9999)) Then
                        Dim strMessage As String
                        strMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                        ThrowNE(intCurrentControlNo + 1, strLoggingInformation, strMessage)
                    End If

                    'Lock API
                    intErrorCode = m_objP300FCommand.LockApi()
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 3, strLoggingInformation)

                    'Delete Tool
                    intErrorCode = m_objP300FCommand.DeleteEdge(CType(intToolNo, Short), GetToolEdge(enToolEdge))
                    ' GetToolEdge runs while the argument list is built, after LockApi has
                    ' succeeded. An edge outside 0 to 12 throws with the interface locked, and the
                    ' Finally block releases it.
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 4, strLoggingInformation)

                Catch ex As Exception
                    'Set Exception Control
                    bolExceptionCtrl = True

                    'Call Exception Handler
                    AllExceptionHandler(strCurrentMethodName, strInputParameters, ex, intCurrentControlNo)
                Finally

                    'Always Unlock API, no matter exception is occurred or not
                    m_objP300FCommand.UnLockApi()

                    'Log message
                    LogMessage(strCurrentMethodName, strInputParameters, ApiLog.loggingRequestType.FILE_ONLY, bolExceptionCtrl)
                End Try

            End SyncLock

        End Sub

        ''' <summary>
        ''' Remove all tool data of a specified cutting position.
        ''' </summary>
        ''' <param name="intToolNo">Tool Number</param>
        ''' <param name="enToolEdge">Tool Edge number</param>
        ''' <param name="enToolCuttingPosition">Cutting Position number to be deleted</param>
        ''' <remarks></remarks>
        Public Sub DeleteToolCuttingPosition(ByVal intToolNo As Integer, ByVal enToolEdge As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum) Implements IP300LSPCommand.DeleteToolCuttingPosition

            'Ensure that only one thread will be able access control function at a time
            SyncLock CBase.m_objBaseLock

                Dim intErrorCode As Integer

                'Declare Log information
                Dim strInputParameters As String = ""
                Dim strLoggingInformation As String = ""
                Dim strCurrentMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.ToString
                Dim intCurrentControlNo As Integer

                'Set Current Control Sequence No 
                intCurrentControlNo = 0

                'Reset Exception Control
                Dim bolExceptionCtrl As Boolean = False
                Dim bolLogCtrl As Boolean = False

                Try

                    'Set all input parameters
                    strInputParameters += "("
                    strInputParameters += String.Format("intToolNo {0}", intToolNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enToolEdge {0}", enToolEdge.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enToolCuttingPosition {0}", enToolCuttingPosition.ToString)
                    strInputParameters += ") - "

                    'Define Logging Information
                    strLoggingInformation = String.Format("{0}-{1}", strCurrentMethodName, strInputParameters)

                    'Validate Control Type
                    ValidateControlType(ControlTypeEnum.P200, intCurrentControlNo, strLoggingInformation, ValidateLevelEnum.Higher)

                    'Validate Tool Number
                    If intToolNo < 1 Then
                        Dim strMessage As String
                        strMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                        ThrowNE(intCurrentControlNo + 1, strLoggingInformation, strMessage)
                    End If

                    'Lock API
                    intErrorCode = m_objP300FCommand.LockApi()
                    ' The tool number has only a lower bound in this method. Values from 10000 to
                    ' 32767 reach the control unchanged, and a larger value overflows the Short
                    ' conversion in the next call. That exception goes through the same Catch and
                    ' Finally as any other failure.
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 2, strLoggingInformation)

                    'Delete position
                    intErrorCode = m_objP300FCommand.DeletePosition(CType(intToolNo, Short), GetToolEdge(enToolEdge), GetToolCuttingPosition(enToolCuttingPosition))
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 3, strLoggingInformation)

                Catch ex As Exception
                    'Set Exception Control
                    bolExceptionCtrl = True

                    'Call Exception Handler
                    AllExceptionHandler(strCurrentMethodName, strInputParameters, ex, intCurrentControlNo)
                Finally

                    'Always Unlock API, no matter exception is occurred or not
                    m_objP300FCommand.UnLockApi()

                    'Log message
                    LogMessage(strCurrentMethodName, strInputParameters, ApiLog.loggingRequestType.FILE_ONLY, bolExceptionCtrl)
                End Try

            End SyncLock

        End Sub

        ''' <summary>
        ''' Register a tool, attach the assigned tool edge and specify if this tool will be set as a current tool.
        ''' </summary>
        ''' <param name="intToolNo">Tool Number</param>
        ''' <param name="enEdgeNo">Tool Edge number to be attached
        ''' <para>1 for H Tool or 1 to 3 for L/M Tool</para></param>
        ''' <param name="enSettingToolKind">Desired tool kind to be register
        ''' <para>1 = L Tool, 2 = M Tool, 4 = Dummy Tool</para></param>
        ''' <param name="enSettingToolSize">Desired tool size to be register
        ''' <para>1 = Standard, 5 = H Tool</para></param>
        ''' <param name="enSpindleAxis">Principle axis number as a reference to rotate tool coordinates
        ''' <para>1 = Z axis</para></param>
        ''' <param name="enBaseCuttingPositionSetting">Basic Cutting Position type
        ''' <para>1 to 3 = followed X to Z Axis </para>
        ''' <para>4 to 6 = followed -X to -Z Axis </para></param>
        ''' <param name="dblAngle">Turn table angle of each edge.</param>
        ''' <param name="enToolLocation">Location of this tool to be attached</param>
        ''' <param name="intTargetNo">Desired pot number to be attached on the Tool Location
        ''' <para>If user do not wish to attach the tool, specify not an integer (ex. 0)</para></param>
        ''' <remarks></remarks>
        Public Sub RegisterTool(ByVal intToolNo As Integer, ByVal intTargetNo As Integer, ByVal enEdgeNo As ToolEdgeEnum, ByVal enSettingToolKind As SettingToolKindEnum, ByVal enSettingToolSize As SettingToolSizeEnum, ByVal enSpindleAxis As BasicPositionSpindleEnum, ByVal enBaseCuttingPositionSetting As BaseCuttingPositionSettingEnum, ByVal dblAngle As Double, ByVal enToolLocation As ToolLocationEnum) Implements IP300LSPCommand.RegisterTool

            'Ensure that only one thread will be able access control function at a time
            SyncLock CBase.m_objBaseLock

                Dim intErrorCode As Integer
                Dim bolIsAttach As Boolean
                Dim bolIsToolAdded As Boolean

                'Declare Log information
                Dim strInputParameters As String = ""
                Dim strLoggingInformation As String = ""
                Dim strCurrentMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.ToString
                Dim intCurrentControlNo As Integer

                'Set Current Control Sequence No 
                intCurrentControlNo = 0

                'Reset Exception Control
                Dim bolExceptionCtrl As Boolean = False
                Dim bolLogCtrl As Boolean = False

                'Set Input Parameters
                Dim intSettingToolKind, intSettingToolSize As Integer
                Dim intSpindleAxis, intBaseCuttingPositionSetting As Integer
                Dim intToolLocation, intEdgeNo As Integer

                'Get Integer Representation
                intSettingToolKind = CType(enSettingToolKind, Integer)
                intSettingToolSize = CType(enSettingToolSize, Integer)
                intSpindleAxis = CType(enSpindleAxis, Integer)
                intBaseCuttingPositionSetting = CType(enBaseCuttingPositionSetting, Integer)
                intToolLocation = CType(enToolLocation, Integer)
                intEdgeNo = CType(enEdgeNo, Integer)

                Try

                    'Set all input parameters
                    strInputParameters += "("
                    strInputParameters += String.Format("intToolNo {0}", intToolNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("intTargetNo {0}", intTargetNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enEdgeNo {0}", enEdgeNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enSettingToolKind {0}", enSettingToolKind.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enSettingToolSize {0}", enSettingToolSize.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enSpindleAxis {0}", enSpindleAxis.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enBaseCuttingPositionSetting {0}", enBaseCuttingPositionSetting.ToString)
                    strInputParameters += ", "
                    ' Double.ToString uses the current thread culture. The angle sent to the
                    ' control as dblAngle.ToString therefore follows it too: 1.5 goes as "1,5"
                    ' under a comma-decimal culture. The log line here uses the same format.
                    strInputParameters += String.Format("dblAngle {0}", dblAngle.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enToolLocation {0}", enToolLocation.ToString)
                    strInputParameters += ") - "

                    'Define Logging Information
                    strLoggingInformation = String.Format("{0}-{1}", strCurrentMethodName, strInputParameters)

                    'Validate Control Type
                    ValidateControlType(ControlTypeEnum.P200, intCurrentControlNo, strLoggingInformation, ValidateLevelEnum.Higher)

                    'Validate Tool Number
                    If ((intToolNo < 1) Or (intToolNo > 9999)) Then
                        Dim strMessage As String
                        strMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                        ThrowNE(intCurrentControlNo + 1, strLoggingInformation, strMessage)
                    End If

                    If intTargetNo < 0 Then
                        'Negative target value is not allowed
                        Dim strMessage As String
                        strMessage = String.Format("Target number {0} is out of range.", intTargetNo.ToString)
                        ' A negative target is rejected before the tool is registered. A target of
                        ' 0 means register without attaching.
                        ThrowNE(intCurrentControlNo + 4, strLoggingInformation, strMessage)
                    End If

                    'Lock API
                    intErrorCode = m_objP300FCommand.LockApi()
                    ' If LockApi fails, bolIsToolAdded is still False, so the Catch performs no
                    ' rollback. UnLockApi in Finally still runs.
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 2, strLoggingInformation)

                    'Register Tool
                    intErrorCode = m_objP300FCommand.RegisterSimpleTool(CType(intToolNo, Short), GetToolEdge(enEdgeNo), GetToolKind(enSettingToolKind), GetToolSize(enSettingToolSize), GetBasePositionSpindle(enSpindleAxis), GetBasicCuttingPositionSetting(enBaseCuttingPositionSetting), dblAngle.ToString, GetTurretKind(enToolLocation))
                    ' bolIsToolAdded is set only after this check passes. If registration fails,
                    ' the rollback skips the delete and never removes a tool this call did not
                    ' register. The same holds when LockApi fails above.
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 3, strLoggingInformation)

                    'Set Add Tool component flag as True
                    bolIsToolAdded = True

                    'Attach Tool if Required
                    If intTargetNo > 0 Then
                        ' SyncLock does not block a thread that already holds the lock, so calling
                        ' the public AttachTool from inside it does not deadlock. AttachTool runs
                        ' its own checks, LockApi, UnLockApi and file log entry. For H1_Turret it
                        ' attaches pot 1 whatever intTargetNo holds.
                        AttachTool(intToolNo, intTargetNo, enToolLocation)
                        ' This flag is set only after AttachTool returns normally. The rollback
                        ' below therefore detaches only when this call got past the attach step.
                        bolIsAttach = True
                    End If

                Catch ex As Exception

                    'Reverse the add tool operation if exception is occurred
                    Try

                        'Perform Reverse operation only if Tool or Tool kind is added for current API
                        If bolIsToolAdded Then
                            'Reverse attach tool if required
                            If bolIsAttach Then
                                ' The rollback stores the return code in intErrorCode but does not
                                ' check it, and any exception it raises is dropped below. The
                                ' exception reported to AllExceptionHandler is always the original
                                ' one. The pot detached is intTargetNo as passed in, not a value
                                ' rewritten inside AttachTool.
                                intErrorCode = m_objP300FCommand.DetachTool(GetToolSubSystem(enToolLocation), GetToolLocation(enToolLocation), CType(intTargetNo, Short))
                            End If

                            'Delete Tool
                            CBase.m_objFCommand.DeleteTool(intToolNo)

                        End If

                    Catch ex1 As Exception
                        'Do nothing in reversal
                    End Try

                    'Set Exception Control
                    bolExceptionCtrl = True

                    'Call Exception Handler
                    AllExceptionHandler(strCurrentMethodName, strInputParameters, ex, intCurrentControlNo)
                Finally

                    'Always Unlock API, no matter exception is occurred or not
                    m_objP300FCommand.UnLockApi()

                    'Log message
                    LogMessage(strCurrentMethodName, strInputParameters, ApiLog.loggingRequestType.FILE_ONLY, bolExceptionCtrl)
                End Try

            End SyncLock

        End Sub

        ''' <summary>
        ''' Register a tool edge and specify if this edge will be set as a current edge.
        ''' </summary>
        ''' <param name="intToolNo">Tool Number</param>
        ''' <param name="enEdgeNo">Tool Edge number
        ''' <para>1 for H Tool or 1 to 3 for L/M Tool</para></param>
        ''' <param name="enSpindleAxis">Principle axis number as a reference to rotate tool coordinates
        ''' <para>1 = Z axis</para></param>
        ''' <param name="enBaseCuttingPositionSetting">Basic Cutting Position type
        ''' <para>1 to 3 = followed X to Z Axis </para>
        ''' <para>4 to 6 = followed -X to -Z Axis </para></param>
        ''' <param name="dblAngle">Turn table angle of each edge.</param>
        ''' <remarks></remarks>
        Public Sub RegisterToolEdge(ByVal intToolNo As Integer, ByVal enEdgeNo As ToolEdgeEnum, ByVal enSpindleAxis As BasicPositionSpindleEnum, ByVal enBaseCuttingPositionSetting As BaseCuttingPositionSettingEnum, ByVal dblAngle As Double) Implements IP300LSPCommand.RegisterToolEdge

            'Ensure that only one thread will be able access control function at a time
            SyncLock CBase.m_objBaseLock

                Dim intErrorCode As Integer

                'Declare Log information
                Dim strInputParameters As String = ""
                Dim strLoggingInformation As String = ""
                Dim strCurrentMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.ToString
                Dim intCurrentControlNo As Integer

                'Set Current Control Sequence No 
                intCurrentControlNo = 0

                'Reset Exception Control
                Dim bolExceptionCtrl As Boolean = False
                Dim bolLogCtrl As Boolean = False

                'Set Input Parameters
                Dim intSpindleAxis, intBaseCuttingPositionSetting As Integer
                Dim intToolEdge As Integer

                'Get Integer Representation
                intSpindleAxis = CType(enSpindleAxis, Integer)
                intBaseCuttingPositionSetting = CType(enBaseCuttingPositionSetting, Integer)
                intToolEdge = CType(enEdgeNo, Integer)

                Try

                    'Set all input parameters
                    strInputParameters += "("
                    strInputParameters += String.Format("intToolNo {0}", intToolNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enEdgeNo {0}", enEdgeNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enSpindleAxis {0}", enSpindleAxis.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enBaseCuttingPositionSetting {0}", enBaseCuttingPositionSetting.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("dblAngle {0}", dblAngle.ToString)
                    strInputParameters += ") - "

                    'Define Logging Information
                    strLoggingInformation = String.Format("{0}-{1}", strCurrentMethodName, strInputParameters)

                    'Validate Control Type
                    ValidateControlType(ControlTypeEnum.P200, intCurrentControlNo, strLoggingInformation, ValidateLevelEnum.Higher)

                    'Validate Tool Number
                    If ((intToolNo < 1) Or (intToolNo > 9999)) Then
                        Dim strMessage As String
                        strMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                        ThrowNE(intCurrentControlNo + 1, strLoggingInformation, strMessage)
                    End If

                    'Validate Tool Edge Number
                    If ((intToolEdge < 1) Or (intToolEdge > 12)) Then
                        ' This method accepts edges 1 to 12, and edge 0 is rejected here although
                        ' GetToolEdge allows 0 to 12. The edge is passed below with a plain Short
                        ' conversion, not through GetToolEdge, so this is its only range check.
                        Dim strMessage As String
                        strMessage = String.Format("Tool edge number {0} is out of range.", intToolEdge.ToString)
                        ThrowNE(intCurrentControlNo + 2, strLoggingInformation, strMessage)
                    End If

                    'Validate Principle axis number
                    If ((intSpindleAxis < 0) Or (intSpindleAxis > 3)) Then
                        Dim strMessage As String
                        strMessage = String.Format("Principle axis number {0} is out of range.", intSpindleAxis.ToString)
                        ' This check allows 0 to 3. GetBasePositionSpindle, applied inside the
                        ' register call after LockApi, allows only 0 to 2, so a 3 that passes here
                        ' is rejected there with the interface locked.
                        ThrowNE(intCurrentControlNo + 3, strLoggingInformation, strMessage)
                    End If

                    'Validate Basic Cutting Position type number
                    If ((intBaseCuttingPositionSetting < 0) Or (intBaseCuttingPositionSetting > 6)) Then
                        Dim strMessage As String
                        strMessage = String.Format("Tool Cutting Position type number {0} is out of range.", intBaseCuttingPositionSetting.ToString)
                        ' The range 0 to 6 matches GetBasicCuttingPositionSetting, so no value
                        ' passing here fails again in the register call.
                        ThrowNE(intCurrentControlNo + 4, strLoggingInformation, strMessage)
                    End If

                    'Lock API
                    intErrorCode = m_objP300FCommand.LockApi()
                    ' The edge, spindle and cutting position setting have all been checked above
                    ' before the lock is taken. The angle is not range-checked and is sent as text
                    ' in the current culture's format.
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 1, strLoggingInformation)

                    'Register Tool Edge
                    intErrorCode = m_objP300FCommand.RegisterSimpleEdge(CType(intToolNo, Short), CType(intToolEdge, Short), GetBasePositionSpindle(enSpindleAxis), GetBasicCuttingPositionSetting(enBaseCuttingPositionSetting), dblAngle.ToString)
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 2, strLoggingInformation)

                Catch ex As Exception
                    'Set Exception Control
                    bolExceptionCtrl = True

                    'Call Exception Handler
                    AllExceptionHandler(strCurrentMethodName, strInputParameters, ex, intCurrentControlNo)
                Finally

                    'Always Unlock API, no matter exception is occurred or not
                    m_objP300FCommand.UnLockApi()

                    'Log message
                    LogMessage(strCurrentMethodName, strInputParameters, ApiLog.loggingRequestType.FILE_ONLY, bolExceptionCtrl)
                End Try

            End SyncLock

        End Sub

        ''' <summary>
        ''' Register a tool cutting position and specify if this position will be set as a current position.
        ''' </summary>
        ''' <param name="intToolNo">Tool Number</param>
        ''' <param name="enEdgeNo">Tool Edge number
        ''' <para>1 for H Tool or 1 to 3 for L/M Tool</para></param>
        ''' <param name="enToolCuttingPosition">Cutting Position number
        ''' <para>1 for H Tool or 1 to 3 for L/M Tool</para></param>
        ''' <param name="enSpindleAxis">Principle axis number as a reference to rotate tool coordinates
        ''' <para>1 = Z axis</para></param>
        ''' <param name="enBaseCuttingPositionSetting">Basic Cutting Position type
        ''' <para>1 to 3 = followed X to Z Axis </para>
        ''' <para>4 to 6 = followed -X to -Z Axis </para></param>
        ''' <param name="dblAngle">Turn table angle of each edge.</param>
        ''' <remarks></remarks>
        Public Sub RegisterToolCuttingPosition(ByVal intToolNo As Integer, ByVal enEdgeNo As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum, ByVal enSpindleAxis As BasicPositionSpindleEnum, ByVal enBaseCuttingPositionSetting As BaseCuttingPositionSettingEnum, ByVal dblAngle As Double) Implements IP300LSPCommand.RegisterToolCuttingPosition

            'Ensure that only one thread will be able access control function at a time
            SyncLock CBase.m_objBaseLock

                Dim intErrorCode As Integer

                'Declare Log information
                Dim strInputParameters As String = ""
                Dim strLoggingInformation As String = ""
                Dim strCurrentMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.ToString
                Dim intCurrentControlNo As Integer

                'Set Current Control Sequence No 
                intCurrentControlNo = 0

                'Reset Exception Control
                Dim bolExceptionCtrl As Boolean = False
                Dim bolLogCtrl As Boolean = False

                'Set Input Parameters
                Dim intSpindleAxis, intBaseCuttingPositionSetting As Integer
                Dim intToolEdge As Integer
                Dim intToolCuttingPosition As Integer

                'Get Integer Representation
                intSpindleAxis = CType(enSpindleAxis, Integer)
                intBaseCuttingPositionSetting = CType(enBaseCuttingPositionSetting, Integer)
                intToolCuttingPosition = CType(enToolCuttingPosition, Integer)
                intToolEdge = CType(enEdgeNo, Integer)

                Try

                    'Set all input parameters
                    strInputParameters += "("
                    strInputParameters += String.Format("intToolNo {0}", intToolNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enEdgeNo {0}", enEdgeNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enToolCuttingPosition {0}", enToolCuttingPosition.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enSpindleAxis {0}", enSpindleAxis.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enBaseCuttingPositionSetting {0}", enBaseCuttingPositionSetting.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("dblAngle {0}", dblAngle.ToString)
                    strInputParameters += ") - "

                    'Define Logging Information
                    strLoggingInformation = String.Format("{0}-{1}", strCurrentMethodName, strInputParameters)

                    'Validate Control Type
                    ValidateControlType(ControlTypeEnum.P200, intCurrentControlNo, strLoggingInformation, ValidateLevelEnum.Higher)

                    'Validate Tool Number
                    If ((intToolNo < 1) Or (intToolNo > 9999)) Then
                        Dim strMessage As String
                        strMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                        ThrowNE(intCurrentControlNo + 1, strLoggingInformation, strMessage)
                    End If

                    'Validate Tool Edge Number
                    If ((intToolEdge < 0) Or (intToolEdge > 12)) Then
                        ' This method accepts edge 0, using the same 0 to 12 range as GetToolEdge,
                        ' while RegisterToolEdge starts at 1.
                        Dim strMessage As String
                        strMessage = String.Format("Tool edge number {0} is out of range.", intToolEdge.ToString)
                        ThrowNE(intCurrentControlNo + 2, strLoggingInformation, strMessage)
                    End If

                    'Validate Principle axis number
                    If ((intSpindleAxis < 0) Or (intSpindleAxis > 3)) Then
                        Dim strMessage As String
                        strMessage = String.Format("Principle axis number {0} is out of range.", intSpindleAxis.ToString)
                        ThrowNE(intCurrentControlNo + 3, strLoggingInformation, strMessage)
                    End If

                    'Validate Basic Cutting Position type number
                    If ((intBaseCuttingPositionSetting < 0) Or (intBaseCuttingPositionSetting > 6)) Then
                        Dim strMessage As String
                        strMessage = String.Format("Tool Cutting Position type number {0} is out of range.", intBaseCuttingPositionSetting.ToString)
                        ThrowNE(intCurrentControlNo + 4, strLoggingInformation, strMessage)
                    End If

                    'Validate Tool Cutting Position Number
                    If ((intToolCuttingPosition < 1) Or (intToolCuttingPosition > 20)) Then
                        Dim strMessage As String
                        strMessage = String.Format("Tool Cutting Position number {0} is out of range.", intToolCuttingPosition.ToString)
                        ' The range 1 to 20 matches GetToolCuttingPosition. The position is sent
                        ' below with a plain Short conversion, and this check keeps that value in
                        ' range.
                        ThrowNE(intCurrentControlNo + 5, strLoggingInformation, strMessage)
                    End If

                    'Lock API
                    intErrorCode = m_objP300FCommand.LockApi()
                    ' The lock is taken only after all five checks pass. Lock and register
                    ' failures carry sequence numbers 6 and 7.
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 6, strLoggingInformation)

                    'Register Tool Edge
                    intErrorCode = m_objP300FCommand.RegisterSimplePosition(CType(intToolNo, Short), CType(intToolEdge, Short), CType(intToolCuttingPosition, Short), GetBasePositionSpindle(enSpindleAxis), GetBasicCuttingPositionSetting(enBaseCuttingPositionSetting), dblAngle.ToString)
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 7, strLoggingInformation)

                Catch ex As Exception
                    'Set Exception Control
                    bolExceptionCtrl = True

                    'Call Exception Handler
                    AllExceptionHandler(strCurrentMethodName, strInputParameters, ex, intCurrentControlNo)
                Finally

                    'Always Unlock API, no matter exception is occurred or not
                    m_objP300FCommand.UnLockApi()

                    'Log message
                    LogMessage(strCurrentMethodName, strInputParameters, ApiLog.loggingRequestType.FILE_ONLY, bolExceptionCtrl)
                End Try

            End SyncLock

        End Sub

        ''' <summary>
        ''' Input the tool offset value in the specific offset index.
        ''' </summary>
        ''' <param name="intToolNo">Tool Number</param>
        ''' <param name="enAxisIndex">Control Axis number</param>
        ''' <param name="enEdgeNo">Tool Edge number
        ''' <para>1 for H Tool or 1 to 3 for L/M Tool</para></param>
        ''' <param name="enToolCuttingPosition">Cutting Position number
        ''' <para>1 for H Tool or 1 to 3 for L/M Tool</para></param>
        ''' <param name="dblValue">Input offset value</param>
        ''' <param name="intDataUnit">Unit of the input offset value
        ''' <para>0 is metric unit (Default)</para>
        ''' <para>1 is inch unit</para></param>
        ''' <remarks></remarks>
        Public Sub SetToolOffset(ByVal intToolNo As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal enEdgeNo As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum, ByVal dblValue As Double, Optional ByVal intDataUnit As Integer = 0) Implements IP300LSPCommand.SetToolOffset

            'Ensure that only one thread will be able access control function at a time
            SyncLock CBase.m_objBaseLock

                Dim intErrorCode As Integer

                'Declare Log information
                Dim strInputParameters As String = ""
                Dim strLoggingInformation As String = ""
                Dim strCurrentMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.ToString
                Dim intCurrentControlNo As Integer

                'Set Current Control Sequence No 
                intCurrentControlNo = 0

                'Reset Exception Control
                Dim bolExceptionCtrl As Boolean = False
                Dim bolLogCtrl As Boolean = False

                'Set Input Parameters
                Dim intAxisIndex, intToolCuttingPosition As Integer
                Dim intToolEdge As Integer

                'Get Integer Representation
                intAxisIndex = CType(enAxisIndex, Integer)
                intToolCuttingPosition = CType(enToolCuttingPosition, Integer)
                intToolEdge = CType(enEdgeNo, Integer)

                Try

                    'Set all input parameters
                    strInputParameters += "("
                    strInputParameters += String.Format("intToolNo {0}", intToolNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enAxisIndex {0}", enAxisIndex.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enEdgeNo {0}", enEdgeNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enToolCuttingPosition {0}", enToolCuttingPosition.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("dblValue {0}", dblValue.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("intDataUnit {0}", intDataUnit.ToString)
                    strInputParameters += ") - "

                    'Define Logging Information
                    strLoggingInformation = String.Format("{0}-{1}", strCurrentMethodName, strInputParameters)

                    'Validate Control Type
                    ValidateControlType(ControlTypeEnum.P200, intCurrentControlNo, strLoggingInformation, ValidateLevelEnum.Higher)

                    'Validate Tool Number
                    If ((intToolNo < 1) Or (intToolNo > 9999)) Then
                        Dim strMessage As String
                        strMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                        ThrowNE(intCurrentControlNo + 1, strLoggingInformation, strMessage)
                    End If

                    'Lock API
                    intErrorCode = m_objP300FCommand.LockApi()
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 1, strLoggingInformation)

                    'Input Tool Offset
                    intErrorCode = m_objP300FCommand.SetToolOffsetByStr(CType(intToolNo, Short), GetToolEdge(enEdgeNo), GetToolCuttingPosition(enToolCuttingPosition), GetAxisIndex(enAxisIndex), GetStyleDataUnit(intDataUnit), dblValue.ToString)
                    ' Edge, cutting position and axis are range-checked only by the Get helpers in
                    ' the call above, and those run after LockApi. A value they reject throws with
                    ' the interface locked, and Finally releases it. intDataUnit is logged as
                    ' given and converted only by GetStyleDataUnit.
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 2, strLoggingInformation)
                Catch ex As Exception
                    'Set Exception Control
                    bolExceptionCtrl = True

                    'Call Exception Handler
                    AllExceptionHandler(strCurrentMethodName, strInputParameters, ex, intCurrentControlNo)
                Finally

                    'Always Unlock API, no matter exception is occurred or not
                    m_objP300FCommand.UnLockApi()

                    'Log message
                    LogMessage(strCurrentMethodName, strInputParameters, ApiLog.loggingRequestType.FILE_ONLY, bolExceptionCtrl)
                End Try

            End SyncLock

        End Sub

        ''' <summary>
        ''' Add the tool offset value in the specific offset index.
        ''' </summary>
        ''' <param name="intToolNo">Tool Number</param>
        ''' <param name="enAxisIndex">Control Axis number</param>
        ''' <param name="enEdgeNo">Tool Edge number
        ''' <para>1 for H Tool or 1 to 3 for L/M Tool</para></param>
        ''' <param name="enToolCuttingPosition">Cutting Position number
        ''' <para>1 for H Tool or 1 to 3 for L/M Tool</para></param>
        ''' <param name="dblValue">Added value of tool offset. Supports negative value.</param>
        ''' <param name="intDataUnit">Unit of the input offset value
        ''' <para>0 is metric unit (Default)</para>
        ''' <para>1 is inch unit</para></param>
        ''' <remarks></remarks>
        Public Sub AddToolOffset(ByVal intToolNo As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal enEdgeNo As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum, ByVal dblValue As Double, Optional ByVal intDataUnit As Integer = 0) Implements IP300LSPCommand.AddToolOffset

            'Ensure that only one thread will be able access control function at a time
            SyncLock CBase.m_objBaseLock

                Dim intErrorCode As Integer

                'Declare Log information
                Dim strInputParameters As String = ""
                Dim strLoggingInformation As String = ""
                Dim strCurrentMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.ToString
                Dim intCurrentControlNo As Integer

                'Set Current Control Sequence No 
                intCurrentControlNo = 0

                'Reset Exception Control
                Dim bolExceptionCtrl As Boolean = False
                Dim bolLogCtrl As Boolean = False

                'Set Input Parameters
                Dim intAxisIndex, intToolCuttingPosition As Integer
                Dim intToolEdge As Integer

                'Get Integer Representation
                intAxisIndex = CType(enAxisIndex, Integer)
                intToolCuttingPosition = CType(enToolCuttingPosition, Integer)
                intToolEdge = CType(enEdgeNo, Integer)

                Try

                    'Set all input parameters
                    strInputParameters += "("
                    strInputParameters += String.Format("intToolNo {0}", intToolNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enAxisIndex {0}", enAxisIndex.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enEdgeNo {0}", enEdgeNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enToolCuttingPosition {0}", enToolCuttingPosition.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("dblValue {0}", dblValue.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("intDataUnit {0}", intDataUnit.ToString)
                    strInputParameters += ") - "

                    'Define Logging Information
                    strLoggingInformation = String.Format("{0}-{1}", strCurrentMethodName, strInputParameters)

                    'Validate Control Type
                    ValidateControlType(ControlTypeEnum.P200, intCurrentControlNo, strLoggingInformation, ValidateLevelEnum.Higher)

                    'Validate Tool Number
                    If ((intToolNo < 1) Or (intToolNo > 9999)) Then
                        Dim strMessage As String
                        strMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                        ThrowNE(intCurrentControlNo + 1, strLoggingInformation, strMessage)
                    End If

                    'Lock API
                    intErrorCode = m_objP300FCommand.LockApi()
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 1, strLoggingInformation)

                    'Input Tool Offset
                    intErrorCode = m_objP300FCommand.AddToolOffsetByStr(CType(intToolNo, Short), GetToolEdge(enEdgeNo), GetToolCuttingPosition(enToolCuttingPosition), GetAxisIndex(enAxisIndex), GetStyleDataUnit(intDataUnit), dblValue.ToString)
                    ' After a successful add, the call waits CBase.m_intWaitTime milliseconds
                    ' while still holding both locks. SetToolOffset and CalToolOffset return
                    ' without this wait, and AttachTool uses a fixed 250 ms instead.
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 2, strLoggingInformation)

                    'Sleep for control response
                    System.Threading.Thread.Sleep(CBase.m_intWaitTime)
                Catch ex As Exception
                    'Set Exception Control
                    bolExceptionCtrl = True

                    'Call Exception Handler
                    AllExceptionHandler(strCurrentMethodName, strInputParameters, ex, intCurrentControlNo)
                Finally

                    'Always Unlock API, no matter exception is occurred or not
                    m_objP300FCommand.UnLockApi()

                    'Log message
                    LogMessage(strCurrentMethodName, strInputParameters, ApiLog.loggingRequestType.FILE_ONLY, bolExceptionCtrl)
                End Try

            End SyncLock

        End Sub

        ''' <summary>
        ''' Calculate t'he input tool offset value and store it in the specific offset index.
        ''' </summary>
        ''' <param name="intToolNo">Tool Number</param>
        ''' <param name="enAxisIndex">Control Axis number</param>
        ''' <param name="enEdgeNo">Tool Edge number
        ''' <para>1 for H Tool or 1 to 3 for L/M Tool</para></param>
        ''' <param name="enToolCuttingPosition">Cutting Position number
        ''' <para>1 for H Tool or 1 to 3 for L/M Tool</para></param>
        ''' <param name="dblValue">Input offset value</param>
        ''' <param name="intDataUnit">Unit of the input offset value
        ''' <para>0 is metric unit (Default)</para>
        ''' <para>1 is inch unit</para></param>
        ''' <remarks></remarks>
        Public Sub CalToolOffset(ByVal intToolNo As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal enEdgeNo As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum, ByVal dblValue As Double, Optional ByVal intDataUnit As Integer = 0) Implements IP300LSPCommand.CalToolOffset

            'Ensure that only one thread will be able access control function at a time
            SyncLock CBase.m_objBaseLock

                Dim intErrorCode As Integer

                'Declare Log information
                Dim strInputParameters As String = ""
                Dim strLoggingInformation As String = ""
                Dim strCurrentMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.ToString
                Dim intCurrentControlNo As Integer

                'Set Current Control Sequence No 
                intCurrentControlNo = 0

                'Reset Exception Control
                Dim bolExceptionCtrl As Boolean = False
                Dim bolLogCtrl As Boolean = False

                'Set Input Parameters
                Dim intAxisIndex, intToolCuttingPosition As Integer
                Dim intToolEdge As Integer

                'Get Integer Representation
                intAxisIndex = CType(enAxisIndex, Integer)
                intToolCuttingPosition = CType(enToolCuttingPosition, Integer)
                intToolEdge = CType(enEdgeNo, Integer)

                Try

                    'Set all input parameters
                    strInputParameters += "("
                    strInputParameters += String.Format("intToolNo {0}", intToolNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enAxisIndex {0}", enAxisIndex.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enEdgeNo {0}", enEdgeNo.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enToolCuttingPosition {0}", enToolCuttingPosition.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("dblValue {0}", dblValue.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("intDataUnit {0}", intDataUnit.ToString)
                    strInputParameters += ") - "

                    'Define Logging Information
                    strLoggingInformation = String.Format("{0}-{1}", strCurrentMethodName, strInputParameters)

                    'Validate Control Type
                    ValidateControlType(ControlTypeEnum.P200, intCurrentControlNo, strLoggingInformation, ValidateLevelEnum.Higher)

                    'Validate Tool Number
                    If ((intToolNo < 1) Or (intToolNo > 9999)) Then
                        Dim strMessage As String
                        strMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                        ' This method raises the tool number rejection with sequence number 1. Its
                        ' lock and calculation steps below also report with sequence numbers 1 and
                        ' 2.
                        ThrowNE(intCurrentControlNo + 1, strLoggingInformation, strMessage)
                    End If

                    'Lock API
                    intErrorCode = m_objP300FCommand.LockApi()
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 1, strLoggingInformation)

                    'Input Tool Offset
                    intErrorCode = m_objP300FCommand.CalToolOffsetByStr(CType(intToolNo, Short), GetToolEdge(enEdgeNo), GetToolCuttingPosition(enToolCuttingPosition), GetAxisIndex(enAxisIndex), GetStyleDataUnit(intDataUnit), dblValue.ToString)
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 2, strLoggingInformation)
                Catch ex As Exception
                    'Set Exception Control
                    bolExceptionCtrl = True

                    'Call Exception Handler
                    AllExceptionHandler(strCurrentMethodName, strInputParameters, ex, intCurrentControlNo)
                Finally

                    'Always Unlock API, no matter exception is occurred or not
                    m_objP300FCommand.UnLockApi()

                    'Log message
                    LogMessage(strCurrentMethodName, strInputParameters, ApiLog.loggingRequestType.FILE_ONLY, bolExceptionCtrl)
                End Try

            End SyncLock

        End Sub

        ''' <summary>
        ''' Detach a tool from a Tool Location (Magazine, A, B, C Turret) and allow a proper movement of the Turret syste
        ''' </summary>
        ''' <param name="intTarget">Desired pot number to be detached on the Tool Location
        ''' <para>Starting pot value from 1</para></param>
        ''' <param name="enToolLocation">Location of tool to be detached</param>
        ''' <remarks></remarks>
        Public Sub DetachTool(ByVal intTarget As Integer, ByVal enToolLocation As ToolLocationEnum) Implements IP300LSPCommand.DetachTool

            'Ensure that only one thread will be able access control function at a time
            SyncLock CBase.m_objBaseLock

                Dim intErrorCode As Integer

                'Declare Log information
                Dim strInputParameters As String = ""
                Dim strLoggingInformation As String = ""
                Dim strCurrentMethodName As String = System.Reflection.MethodBase.GetCurrentMethod.ToString
                Dim intCurrentControlNo As Integer

                'Set Current Control Sequence No 
                intCurrentControlNo = 0

                'Reset Exception Control
                Dim bolExceptionCtrl As Boolean = False
                Dim bolLogCtrl As Boolean = False

                Try

                    'Set all input parameters
                    strInputParameters += "("
                    strInputParameters += String.Format("intTarget {0}", intTarget.ToString)
                    strInputParameters += ", "
                    strInputParameters += String.Format("enToolLocation {0}", enToolLocation.ToString)
                    strInputParameters += ") - "

                    'Define Logging Information
                    strLoggingInformation = String.Format("{0}-{1}", strCurrentMethodName, strInputParameters)

                    'Validate Control Type
                    ValidateControlType(ControlTypeEnum.P200, intCurrentControlNo, strLoggingInformation, ValidateLevelEnum.Higher)

                    'Validate target
                    If (intTarget < 1) Then
                        Dim strMessage As String
                        strMessage = String.Format("target number {0} is out of range.", intTarget.ToString)
                        ' Unlike AttachTool, H1_Turret gets no forced pot here, so a target below
                        ' 1 is rejected for every location. The sequence number starts at 2
                        ' because this method has no tool number to check.
                        ThrowNE(intCurrentControlNo + 2, strLoggingInformation, strMessage)
                    End If

                    'Lock API
                    intErrorCode = m_objP300FCommand.LockApi()
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 3, strLoggingInformation)

                    'Detach Tool
                    intErrorCode = m_objP300FCommand.DetachTool(GetToolSubSystem(enToolLocation), GetToolLocation(enToolLocation), CType(intTarget, Short))
                    ' GetToolSubSystem and GetToolLocation are evaluated inside this call, after
                    ' LockApi. A_Turret, C_Turret and A2_Turret are therefore rejected with the
                    ' interface already locked, unlike in AttachTool.
                    CheckErrorCodeP300S(intErrorCode, intCurrentControlNo + 4, strLoggingInformation)
                Catch ex As Exception
                    'Set Exception Control
                    bolExceptionCtrl = True

                    'Call Exception Handler
                    AllExceptionHandler(strCurrentMethodName, strInputParameters, ex, intCurrentControlNo)
                Finally

                    'Always Unlock API, no matter exception is occurred or not
                    m_objP300FCommand.UnLockApi()

                    'Log message
                    LogMessage(strCurrentMethodName, strInputParameters, ApiLog.loggingRequestType.FILE_ONLY, bolExceptionCtrl)
                End Try

            End SyncLock

        End Sub
#End Region

#Region "Unavailable Function"

        ''' <summary>
        ''' Add the tool offset value in the specific offset index.
        ''' </summary>
        ''' <param name="intOffsetIndex">Tool offset index number
        ''' <para>Starting index number from 1</para></param>
        ''' <param name="enAxisIndex">Control Axis number</param>
        ''' <param name="dblValue">Added value of tool offset. Supports negative value.</param>
        ''' <param name="enToolSubSystem">Tool subsystem to be registered</param>
        ''' <param name="intDataUnit">Unit of the input offset value
        ''' <para>0 is metric unit (Default)</para>
        ''' <para>1 is inch unit</para></param>
        ''' <remarks></remarks>
        Public Sub AddToolOffset(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal dblValue As Double, ByVal enToolSubSystem As ToolSubSystemEnum, Optional ByVal intDataUnit As Integer = 0) Implements IP300LSPCommand.AddToolOffset
            ' IP300LSPCommand requires this offset-index overload, but this class addresses
            ' offsets by tool, edge and cutting position. It throws at once without taking
            ' m_objBaseLock, calling LockApi or writing a log entry.
            Throw New System.NotSupportedException("Function cannot be supported by this control type - " & GetControlType.ToString)
        End Sub

        ''' <summary>
        ''' Calculate t'he input tool offset value and store it in the specific offset index.
        ''' </summary>
        ''' <param name="intOffsetIndex">Tool offset index number
        ''' <para>Starting index number from 1</para></param>
        ''' <param name="enAxisIndex">Control Axis number</param>
        ''' <param name="dblValue">Added value of tool offset. Supports negative value.</param>
        ''' <param name="enToolSubSystem">Tool subsystem to be registered</param>
        ''' <param name="intDataUnit">Unit of the input offset value
        ''' <para>0 is metric unit (Default)</para>
        ''' <para>1 is inch unit</para></param>
        ''' <remarks></remarks>
        Public Sub CalToolOffset(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal dblValue As Double, ByVal enToolSubSystem As ToolSubSystemEnum, Optional ByVal intDataUnit As Integer = 0) Implements IP300LSPCommand.CalToolOffset
            ' This method throws at once, with no lock or log entry, as the other offset-index
            ' overloads do.
            Throw New System.NotSupportedException("Function cannot be supported by this control type - " & GetControlType.ToString)
        End Sub

        ''' <summary>
        ''' Input the tool offset value in the specific offset index.
        ''' </summary>
        ''' <param name="intOffsetIndex">Tool offset index number
        ''' <para>Starting index number from 1</para></param>
        ''' <param name="enAxisIndex">Control Axis number</param>
        ''' <param name="dblValue">Input offset value</param>
        ''' <param name="enToolSubSystem">Tool subsystem to be registered</param>
        ''' <param name="intDataUnit">Unit of the input offset value
        ''' <para>0 is metric unit (Default)</para>
        ''' <para>1 is inch unit</para></param>
        ''' <remarks></remarks>
        Public Sub SetToolOffset(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal dblValue As Double, ByVal enToolSubSystem As ToolSubSystemEnum, Optional ByVal intDataUnit As Integer = 0) Implements IP300LSPCommand.SetToolOffset
            ' This method throws at once, with no lock or log entry, as the other offset-index
            ' overloads do.
            Throw New System.NotSupportedException("Function cannot be supported by this control type - " & GetControlType.ToString)
        End Sub

#End Region

#Region " Private Functions "

        ''' <summary>
        ''' This helper returns the cutting position as Short in the range 1 to 20. Anything else
        ''' raises NotSupportedException, which the calling command handles in its Catch.
        ''' </summary>
        Private Function GetToolCuttingPosition(ByVal enToolCuttingPosition As ToolCuttingPositionEnum) As Short
            Dim shtValue As Short

            shtValue = CType(enToolCuttingPosition, Short)

            'Validation
            If (shtValue < 1) Or (shtValue > 20) Then
                Throw New System.NotSupportedException("Invalid tool cutting position number " & shtValue.ToString)
            End If

            Return shtValue

        End Function

        ''' <summary>
        ''' This helper returns the edge as Short in the range 0 to 12, so edge 0 passes. Anything
        ''' else raises NotSupportedException.
        ''' </summary>
        Private Function GetToolEdge(ByVal enEdgeIndex As ToolEdgeEnum) As Short
            Dim shtValue As Short

            shtValue = CType(enEdgeIndex, Short)

            'Validation
            If (shtValue < 0) Or (shtValue > 12) Then
                Throw New System.NotSupportedException("Invalid tool edge number " & shtValue.ToString)
            End If

            Return shtValue

        End Function

        Private Function GetAxisIndex(ByVal enAxisIndex As ToolOffsetAxisIndexEnum) As Short
            Dim shtValue As Short

            ' The control's axis codes are not sequential: X_Axis is 0, Z_Axis is 1 and YI_Axis is
            ' 5. Any other member of ToolOffsetAxisIndexEnum raises NotSupportedException.
            Select Case enAxisIndex

                Case ToolOffsetAxisIndexEnum.X_Axis
                    shtValue = 0

                Case ToolOffsetAxisIndexEnum.YI_Axis
                    shtValue = 5

                Case ToolOffsetAxisIndexEnum.Z_Axis
                    shtValue = 1

                Case Else
                    Throw New System.NotSupportedException("Invalid Axis index " & enAxisIndex.ToString)
            End Select

            Return shtValue
        End Function

        Private Function GetTurretKind(ByVal enToolLocation As ToolLocationEnum) As Short
            Dim shtValue As Short

            ' Magazine and H1_Turret both map to turret kind 0, and B_Turret maps to 1. A_Turret,
            ' C_Turret, A2_Turret and any unlisted value raise NotSupportedException. In
            ' RegisterTool this runs after LockApi.
            Select Case enToolLocation

                Case ToolLocationEnum.Magazine
                    shtValue = 0

                Case ToolLocationEnum.A_Turret
                    Throw New System.NotSupportedException("Tool location cannot be supported in this control - " & enToolLocation.ToString)

                Case ToolLocationEnum.B_Turret
                    shtValue = 1

                Case ToolLocationEnum.C_Turret
                    Throw New System.NotSupportedException("Tool location cannot be supported in this control - " & enToolLocation.ToString)

                Case ToolLocationEnum.H1_Turret
                    shtValue = 0

                Case ToolLocationEnum.A2_Turret
                    Throw New System.NotSupportedException("Tool location cannot be supported in this control - " & enToolLocation.ToString)

                Case Else
                    Throw New System.NotSupportedException("Invalid Register Tool Operation Type " & enToolLocation.ToString)
            End Select

            Return shtValue
        End Function

        Private Function GetToolKind(ByVal enToolKind As SettingToolKindEnum) As Short
            Dim shtValue As Short

            ' This cast only supplies the number shown in the Case Else message. Every listed case
            ' overwrites it.
            shtValue = CType(enToolKind, Short)

            ' The codes are written out instead of taken from the enum's underlying values, so
            ' renumbering SettingToolKindEnum does not change what the control receives. The codes
            ' are L_Tool 1, M_Tool 2, SensorTool 3 and DummyTool 4.
            Select Case enToolKind
                Case SettingToolKindEnum.DummyTool
                    shtValue = 4
                Case SettingToolKindEnum.L_Tool
                    shtValue = 1
                Case SettingToolKindEnum.M_Tool
                    shtValue = 2
                Case SettingToolKindEnum.SensorTool
                    shtValue = 3
                Case Else
                    Throw New System.NotSupportedException(String.Format("Invalid tool kind value {0}", shtValue.ToString))
            End Select

            Return shtValue

        End Function

        Private Function GetToolSize(ByVal enToolSize As SettingToolSizeEnum) As Short
            Dim shtValue As Short

            ' The size codes are written out explicitly: Standard 1, B_Tool 2, BR_Tool 3, E_Tool
            ' 4, H_Tool 5 and SL_Tool 6. Any other value raises NotSupportedException.
            Select Case enToolSize
                Case SettingToolSizeEnum.H_Tool
                    shtValue = 5
                Case SettingToolSizeEnum.SL_Tool
                    shtValue = 6
                Case SettingToolSizeEnum.E_Tool
                    shtValue = 4
                Case SettingToolSizeEnum.B_Tool
                    shtValue = 2
                Case SettingToolSizeEnum.BR_Tool
                    shtValue = 3
                Case SettingToolSizeEnum.Standard
                    shtValue = 1
                Case Else
                    Throw New System.NotSupportedException(String.Format("Invalid tool size value {0}", shtValue.ToString))
            End Select

            Return shtValue

        End Function

        ''' <summary>
        ''' This helper allows 0 to 2 and returns the value widened to Integer for the register
        ''' calls.
        ''' </summary>
        Private Function GetBasePositionSpindle(ByVal enBasicPositionSpindle As BasicPositionSpindleEnum) As Integer
            Dim shtValue As Short

            shtValue = CType(enBasicPositionSpindle, Short)

            'Validation
            If (shtValue < 0) Or (shtValue > 2) Then
                Throw New System.NotSupportedException(String.Format("Invalid basic position spindle value {0}", shtValue.ToString))
            End If

            Return shtValue

        End Function

        ''' <summary>
        ''' This helper allows 0 to 6 and returns the value widened to Integer for the register
        ''' calls.
        ''' </summary>
        Private Function GetBasicCuttingPositionSetting(ByVal enBasicCuttingPositionSetting As BaseCuttingPositionSettingEnum) As Integer
            Dim shtValue As Short

            shtValue = CType(enBasicCuttingPositionSetting, Short)

            'Validation
            If (shtValue < 0) Or (shtValue > 6) Then
                Throw New System.NotSupportedException(String.Format("Invalid basic cutting position value {0}", shtValue.ToString))
            End If

            Return shtValue

        End Function

        Private Function GetToolLocation(ByVal enToolLocation As ToolLocationEnum) As Byte
            Dim bytValue As Byte

            ' B_Turret and H1_Turret share location 0 and are told apart only by the subsystem
            ' from GetToolSubSystem, which gives 24 and 22. Magazine is location 3.
            Select Case enToolLocation

                Case ToolLocationEnum.Magazine
                    bytValue = 3

                Case ToolLocationEnum.A_Turret
                    Throw New System.NotSupportedException("Tool location cannot be supported in this control - " & enToolLocation.ToString)

                Case ToolLocationEnum.B_Turret
                    bytValue = 0

                Case ToolLocationEnum.C_Turret
                    Throw New System.NotSupportedException("Tool location cannot be supported in this control - " & enToolLocation.ToString)

                Case ToolLocationEnum.H1_Turret
                    bytValue = 0

                Case ToolLocationEnum.A2_Turret
                    Throw New System.NotSupportedException("Tool location cannot be supported in this control - " & enToolLocation.ToString)

                Case Else
                    Throw New System.NotSupportedException("Invalid Tool location " & enToolLocation.ToString)
            End Select

            Return bytValue

        End Function

        ' Get Tool Subsystem
        Private Function GetToolSubSystem(ByVal enValue As ToolLocationEnum) As Short
            Dim shtValue As Short

            ' Magazine and H1_Turret share subsystem 22 and differ by location, 3 and 0. B_Turret
            ' is subsystem 24. Every other location raises NotSupportedException, so the
            ' AttachTool and DetachTool paths accept only these three.
            Select Case enValue

                Case ToolLocationEnum.Magazine
                    shtValue = 22

                Case ToolLocationEnum.H1_Turret
                    shtValue = 22

                Case ToolLocationEnum.B_Turret
                    shtValue = 24

                Case Else
                    Throw New System.NotSupportedException(String.Format("Failed to get Tool SubSystem for sub system {0} - Invalid or not support subsystem", enValue.ToString))
            End Select

            Return shtValue

        End Function

#End Region

    End Class
End Namespace
