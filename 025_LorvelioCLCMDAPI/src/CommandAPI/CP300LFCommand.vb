' Exposes tool registration, tool attach and detach, edge and cutting-position registration, and
' tool-offset changes for one control family through the IP300LSPCommand interface, forwarding
' each request to a single Interop.P300L.ToolApi instance. Every public operation follows the same
' sequence under the base-class lock m_objBaseLock: build a parameter string for the log, run the
' control-type check and the argument range checks, call LockApi, make one device call (two in
' RegisterTool), check each return code, then wait. A set of private mapping functions turns the
' public enumerations into the numeric codes the device API expects, and they throw
' NotSupportedException for values this control does not accept. On every exit the Finally block
' calls UnLockApi and LogMessage, passing a flag that records whether an exception was handled.
' Four interface overloads that address offsets by tool, edge and cutting position throw
' NotSupportedException at once.
#Region " Imports "
Imports Lorvelio.Interop.P300L
Imports Lorvelio.CLCMDAPI.Enumerations
Imports ApiLog
Imports System.Threading
Imports System
#End Region

Namespace CommandAPI
''' <summary>
''' Command class for this control type, built on CBase. CBase supplies the shared lock, the wait
''' time, the validation and error-check helpers and the logging calls, and this class adds the
''' ToolApi calls and the value mappings. The Friend modifier keeps the class inside this assembly,
''' so callers reach it through IP300LSPCommand.
''' </summary>
Friend Class CP300LFCommand
    Inherits CBase
    Implements IP300LSPCommand

#Region "Constants"
    'Define class variables 
    Private Const m_strClassName As String = "CP300LFCommand"
    Private Const m_intLibraryVersion As Long = 1
#End Region

#Region "Variables"
    'Member Varibles
    Private m_objP300FCommand As Interop.P300L.ToolApi
    Private Shared m_objLock As New Object
#End Region

#Region "Constructors"
    'Constructors for the command class.
    Public Sub New()
        ' Passes the class ID and the class name to CBase, which uses them for identification and
        ' logging.
        MyBase.New(modMain.CP300LFCommand_CLASS_ID, m_strClassName)
        ' This one ToolApi instance carries every device call the object makes, so all methods
        ' share its API lock state.
        m_objP300FCommand = New Interop.P300L.ToolApi
    End Sub    ' New()
#End Region

#Region " API Lock/Unlock "
    ''' <summary>
    ''' Lets a caller hold the device API lock across several operations. The return code of LockApi
    ''' is ignored here, unlike inside the operations, and the Nothing check only guards against a
    ''' missing instance.
    ''' </summary>
    Public Sub Lock() Implements IP300LSPCommand.Lock
        SyncLock m_objBaseLock
            If m_objP300FCommand IsNot Nothing Then
                m_objP300FCommand.LockApi()
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Counterpart of Lock. It takes m_objBaseLock first, so it waits for any operation running on
    ''' another thread to finish before releasing the device API lock.
    ''' </summary>
    Public Sub Unlock() Implements IP300LSPCommand.Unlock
        SyncLock m_objBaseLock
            If m_objP300FCommand IsNot Nothing Then
                m_objP300FCommand.UnLockApi()
            End If
        End SyncLock
    End Sub

#End Region

#Region "Command Operations"

#Region "Tool Operations"

    ''' <summary>
    ''' Attaches an existing tool number to a target pot at the given location. The location
    ''' enumeration is turned into an operation-type byte and a subsystem code, so an unsupported
    ''' location throws before LockApi is reached.
    ''' </summary>
    Public Sub AttachTool(ByVal intToolNo As Integer, ByVal intTarget As Integer, ByVal enToolLocation As ToolLocationEnum) Implements IP300LSPCommand.AttachTool
        SyncLock m_objBaseLock

            'Header to log
            Dim strApiMethodName As String
            Dim strApiLogEntryParams As String
            Dim strApiLogEntry As String
            Dim strMsg As String
            Dim intReturnCode As Integer
            Dim enOperationType As Short
            Dim enSubSystem As Short
            ' Base for the step numbers passed to ThrowNE and CheckErrorCodeP300L. It stays 0, so
            ' the offsets 1 to 4 below identify which check failed.
            Dim intLoggingCount As Integer = 0

            'Flags
            Dim doLogging As Boolean = False
            Dim doThrowNCError As Boolean = False

            strApiLogEntryParams = ""
            strApiLogEntry = ""

            ' The reflected method signature, for example the text "Void AttachTool(Int32, Int32,
            ' ToolLocationEnum)", becomes the prefix of every log entry for this call.
            strApiMethodName = System.Reflection.MethodBase.GetCurrentMethod.ToString
            intReturnCode = 0

            doLogging = False
            doThrowNCError = False
            Try
                'Cycle Validation info.
                'Build parameter string for logging.
                strApiLogEntryParams &= "("
                strApiLogEntryParams &= String.Format("intToolNo {0}", intToolNo.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("intTarget {0}", intTarget.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enToolLocation {0}", enToolLocation.ToString)
                ' With intToolNo 12, intTarget 3 and A_Turret, the parameter text reads
                ' "(intToolNo 12, intTarget 3, enToolLocation A_Turret) - ".
                strApiLogEntryParams &= ") - "
                'Complete Log Message
                strApiLogEntry = String.Format("{0}-{1}", strApiMethodName, strApiLogEntryParams)

                'Validate machine type
                ValidateControlType(ControlTypeEnum.P200, intLoggingCount, strApiLogEntry, ValidateLevelEnum.Higher)
                'Validate tool no
                If (intToolNo < 1) Or (intToolNo > 9999) Then
                    ' Tool numbers must lie in 1 to 9999, so 0 and 10000 are refused here and 1
                    ' and 9999 pass on to the device.
                    strMsg = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                    ThrowNE(intLoggingCount + 1, strApiLogEntry, strMsg)
                End If

                ' The pot number has only a lower bound here. Any upper limit is left for the
                ' device call to report through its return code.
                If (intTarget < 1) Then
                    strMsg = String.Format("Pot number {0} is out of range.", intTarget.ToString)
                    ThrowNE(intLoggingCount + 2, strApiLogEntry, strMsg)
                End If

                ' GetToolLocation returns a Byte, which widens into this Short without loss.
                ' H1_Turret, Magazine and other values throw NotSupportedException at this point,
                ' before the API lock is taken.
                enOperationType = GetToolLocation(enToolLocation)

                ' Maps the same location to its subsystem code. For example, A2_Turret gives
                ' operation type 4 and subsystem 26.
                enSubSystem = GetToolSubSystem(enToolLocation)

                ' Each operation takes the API lock itself after all local checks pass. A failing
                ' lock code is turned into an exception by CheckErrorCodeP300L, which sends
                ' control to the Catch block.
                intReturnCode = m_objP300FCommand.LockApi()
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 3, strApiLogEntry)
                'Attach the tool.
                intReturnCode = m_objP300FCommand.AttachTool(enSubSystem, enOperationType, intTarget, intToolNo)
                ' Step offset 4 marks a failure of the attach call itself, as distinct from offset
                ' 3 for a failure of the lock.
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 4, strApiLogEntry)

                'Real tool length needs a delay
                Thread.Sleep(250)

            Catch ex As Exception
                ' Any exception from validation, mapping or the return-code checks ends here. The
                ' flag is passed to LogMessage so the entry records a failed call.
                doThrowNCError = True
                'Invoke Exception handling
                AllExceptionHandler(strApiMethodName, strApiLogEntryParams, ex, intLoggingCount)
            Finally
                ' UnLockApi runs on every exit, including when a validation check threw before
                ' LockApi was called. Its return code is not examined.
                m_objP300FCommand.UnLockApi()
                ' Logging runs after the unlock and still inside the SyncLock, so log entries for
                ' calls on this object are written in the order the calls ran.
                LogMessage(strApiMethodName, strApiLogEntryParams, ApiLog.loggingRequestType.Standard, doThrowNCError)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Deletes a tool by number after the same 1 to 9999 range check used by AttachTool. There is
    ''' no location argument, so no location mapping can fail here.
    ''' </summary>
    Public Sub DeleteTool(ByVal intToolNo As Integer) Implements IP300LSPCommand.DeleteTool
        SyncLock m_objBaseLock

            'Header to log
            Dim strApiMethodName As String
            Dim strApiLogEntryParams As String
            Dim strApiLogEntry As String
            Dim strMsg As String
            Dim intReturnCode As Integer
            Dim intLoggingCount As Integer = 0

            'Flags
            Dim doLogging As Boolean = False
            Dim doThrowNCError As Boolean = False

            strApiLogEntryParams = ""
            strApiLogEntry = ""

            strApiMethodName = System.Reflection.MethodBase.GetCurrentMethod.ToString
            intReturnCode = 0

            doLogging = False
            doThrowNCError = False
            Try
                'Cycle Validation info.
                'Build parameter string for logging.
                strApiLogEntryParams &= "("
                strApiLogEntryParams &= String.Format("intToolNo {0}", intToolNo.ToString)
                strApiLogEntryParams &= ") - "
                'Complete Log Message
                strApiLogEntry = String.Format("{0}-{1}", strApiMethodName, strApiLogEntryParams)

                'Validate machine type
                ValidateControlType(ControlTypeEnum.P200, intLoggingCount, strApiLogEntry, ValidateLevelEnum.Higher)
                'Validate tool no
                If (intToolNo < 1) Or (intToolNo > 9999) Then
                    strMsg = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                    ThrowNE(intLoggingCount + 1, strApiLogEntry, strMsg)
                End If

                ' Step offsets here are 2 for the lock and 3 for the delete, following offset 1
                ' for the range check.
                intReturnCode = m_objP300FCommand.LockApi()
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 2, strApiLogEntry)
                'Delete tool.
                intReturnCode = m_objP300FCommand.DeleteTool(intToolNo)
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 3, strApiLogEntry)
                ' m_intWaitTime comes from CBase. The wait holds both m_objBaseLock and the API
                ' lock, so the next queued operation starts only after the pause.
                System.Threading.Thread.Sleep(m_intWaitTime)
            Catch ex As Exception
                doThrowNCError = True
                AllExceptionHandler(strApiMethodName, strApiLogEntryParams, ex, intLoggingCount)
            Finally
                m_objP300FCommand.UnLockApi()
                LogMessage(strApiMethodName, strApiLogEntryParams, ApiLog.loggingRequestType.Standard, doThrowNCError)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Deletes one edge of a tool. The edge number is mapped inside the device call by GetToolEdge,
    ''' so the edge check happens only after the lock is taken.
    ''' </summary>
    Public Sub DeleteToolEdge(ByVal intToolNo As Integer, ByVal enToolEdge As ToolEdgeEnum) Implements IP300LSPCommand.DeleteToolEdge
        SyncLock m_objBaseLock

            'Header to log
            Dim strApiMethodName As String
            Dim strApiLogEntryParams As String
            Dim strApiLogEntry As String
            Dim strMsg As String
            Dim intReturnCode As Integer
            Dim intLoggingCount As Integer = 0

            'Flags
            Dim doLogging As Boolean = False
            Dim doThrowNCError As Boolean = False

            strApiLogEntryParams = ""
            strApiLogEntry = ""

            strApiMethodName = System.Reflection.MethodBase.GetCurrentMethod.ToString
            intReturnCode = 0

            doLogging = False
            doThrowNCError = False
            Try
                'Cycle Validation info.
                'Build parameter string for logging.
                strApiLogEntryParams &= "("
                strApiLogEntryParams &= String.Format("intToolNo {0}", intToolNo.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enToolEdge {0}", enToolEdge.ToString)
                strApiLogEntryParams &= ") - "
                'Complete Log Message
                strApiLogEntry = String.Format("{0}-{1}", strApiMethodName, strApiLogEntryParams)

                'Validate machine type
                ValidateControlType(ControlTypeEnum.P200, intLoggingCount, strApiLogEntry, ValidateLevelEnum.Higher)
                'Validate tool no
                If (intToolNo < 1) Or (intToolNo > 9999) Then
                    strMsg = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                    ThrowNE(intLoggingCount + 1, strApiLogEntry, strMsg)
                End If

                intReturnCode = m_objP300FCommand.LockApi()
                ' Offset 2 is not used in this method, so a lock failure reports 3 and a delete
                ' failure reports 4.
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 3, strApiLogEntry)
                ' GetToolEdge accepts 0 to 12. An edge outside that range throws
                ' NotSupportedException here, after LockApi, and the Finally block still releases
                ' the lock.
                intReturnCode = m_objP300FCommand.DeleteEdge(intToolNo, GetToolEdge(enToolEdge))
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 4, strApiLogEntry)

                System.Threading.Thread.Sleep(m_intWaitTime)

            Catch ex As Exception
                doThrowNCError = True
                AllExceptionHandler(strApiMethodName, strApiLogEntryParams, ex, intLoggingCount)
            Finally
                m_objP300FCommand.UnLockApi()
                LogMessage(strApiMethodName, strApiLogEntryParams, loggingRequestType.Standard, doThrowNCError)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Creates a tool with RegisterSimpleTool and, when intTargetNo is positive, attaches it to
    ''' that pot. If any step after creation fails, it tries to undo the work by detaching and
    ''' deleting the tool before the normal exception handling runs.
    ''' </summary>
    Public Sub RegisterTool(ByVal intToolNo As Integer, ByVal intTargetNo As Integer, ByVal enEdgeNo As ToolEdgeEnum, ByVal enSettingToolKind As SettingToolKindEnum, _
           ByVal enSettingToolSize As SettingToolSizeEnum, ByVal enSpindleAxis As BasicPositionSpindleEnum, _
           ByVal enBaseCuttingPositionSetting As BaseCuttingPositionSettingEnum, ByVal dblAngle As Double, ByVal enToolLocation As ToolLocationEnum) Implements IP300LSPCommand.RegisterTool
        SyncLock m_objBaseLock

            'Header to log
            Dim strApiMethodName As String
            Dim strApiLogEntryParams As String
            Dim strApiLogEntry As String
            Dim strMsg As String
            Dim intReturnCode As Integer
            Dim intLoggingCount As Integer = 0

            'Flags
            Dim doLogging As Boolean = False
            Dim doThrowNCError As Boolean = False
            ' These flags record how far the work got, so the Catch block undoes only the steps
            ' that actually completed.
            Dim blnToolCreated As Boolean = False
            Dim blnToolAttached As Boolean = False

            ' Only the tool kind, spindle axis and location come from arguments. Size,
            ' cutting-position type and edge are fixed locals, and enSettingToolSize,
            ' enBaseCuttingPositionSetting, enEdgeNo and dblAngle appear only in the log text.
            Dim intToolKind As Integer = enSettingToolKind
            Dim intToolSize As Integer = 6
            Dim intSpindleAxis As Integer = enSpindleAxis
            Dim intBasicCuttingPositionType As Integer = 0
            Dim intToolLocation As Integer = enToolLocation
            Dim intEdgeNo As Integer = 1

            strApiLogEntryParams = ""
            strApiLogEntry = ""

            strApiMethodName = System.Reflection.MethodBase.GetCurrentMethod.ToString
            intReturnCode = 0

            doLogging = False
            doThrowNCError = False


            Try
                'Cycle Validation info.
                'Build parameter string for logging.
                strApiLogEntryParams &= "("
                strApiLogEntryParams &= String.Format("intToolNo {0}", intToolNo.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("intTargetNo {0}", intTargetNo.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enEdgeNo {0}", enEdgeNo.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enSettingToolKind {0}", enSettingToolKind.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enSettingToolSize {0}", enSettingToolSize.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enSpindleAxis {0}", enSpindleAxis.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enBaseCuttingPositionSetting {0}", enBaseCuttingPositionSetting.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("dblAngle {0}", dblAngle.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enToolLocation {0}", enToolLocation.ToString)
                strApiLogEntryParams &= ") - "
                'Complete Log Message
                strApiLogEntry = String.Format("{0}-{1}", strApiMethodName, strApiLogEntryParams)

                'Validate machine type
                ValidateControlType(ControlTypeEnum.P200, intLoggingCount, strApiLogEntry, ValidateLevelEnum.Higher)
                'Validate tool no
                If (intToolNo < 1) Or (intToolNo > 9999) Then
                    strMsg = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                    ThrowNE(intLoggingCount + 1, strApiLogEntry, strMsg)
                End If

                'Validate tool edge
                If (intEdgeNo < 0) Or (intEdgeNo > 12) Then
                    strMsg = String.Format("Tool edge number {0} is out of range.", intEdgeNo.ToString)
                    ThrowNE(intLoggingCount + 2, strApiLogEntry, strMsg)
                End If

                'Validate tool kind 
                If (intToolKind < 1) Or (intToolKind > 4) Then
                    strMsg = String.Format("Tool Kind number {0} is out of range.", intToolKind.ToString)
                    ThrowNE(intLoggingCount + 3, strApiLogEntry, strMsg)
                End If

                'Validate tool size
                If (intToolSize < 1) Or (intToolSize > 6) Then
                    strMsg = String.Format("Tool size number {0} is out of range.", intToolSize.ToString)
                    ThrowNE(intLoggingCount + 4, strApiLogEntry, strMsg)
                End If

                'Validate principle axis (spindle axis)
                If (intSpindleAxis < 0) Or (intSpindleAxis > 3) Then
                    strMsg = String.Format("Principle axis number {0} is out of range.", intSpindleAxis.ToString)
                    ThrowNE(intLoggingCount + 5, strApiLogEntry, strMsg)
                End If

                'Validate Tool cutting position
                If (intBasicCuttingPositionType < 0) Or (intBasicCuttingPositionType > 6) Then
                    strMsg = String.Format("Tool Cutting Position type number {0} is out of range.", intBasicCuttingPositionType.ToString)
                    ThrowNE(intLoggingCount + 6, strApiLogEntry, strMsg)
                End If

                ' A target of 0 registers the tool without attaching it. A negative target is
                ' refused before the tool is created.
                If (intTargetNo < 0) Then
                    strMsg = String.Format("Target number {0} is out of range.", intTargetNo.ToString)
                    ' Offset 10 is out of sequence because this check comes after offset 6 while
                    ' the device steps use 7 to 9.
                    ThrowNE(intLoggingCount + 10, strApiLogEntry, strMsg)
                End If

                ' The lock is taken only after every range check has passed, so a rejected
                ' argument never reaches the device.
                intReturnCode = m_objP300FCommand.LockApi
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 7, strApiLogEntry)
                'Create the tool.

                intReturnCode = m_objP300FCommand.RegisterSimpleTool(intToolNo, 1, GetToolKind(intToolKind) _
                        , GetToolSize(intToolSize), GetBasePositionSpindle(intSpindleAxis) _
                        , GetBasicCuttingPositionSetting(intBasicCuttingPositionType), "", GetToolLocation(enToolLocation))


                ' The registration call sends the tool number, a literal edge 1, the kind mapped
                ' from 1 to 4, a size of 0 from GetToolSize, the spindle code, a cutting setting
                ' of 0, an empty string and the location byte.
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 8, strApiLogEntry)
                ' This flag is set only after the return code passes, so a failed registration
                ' does not trigger a delete in the Catch block.
                blnToolCreated = True

                ' A target of 0 stops after registration. With a target of 5, the tool is attached
                ' to pot 5 using the same subsystem and location codes that AttachTool computes.
                If (intTargetNo > 0) Then
                    'Attach the tool.
                    intReturnCode = m_objP300FCommand.AttachTool(GetToolSubSystem(enToolLocation), GetToolLocation(enToolLocation), intTargetNo, intToolNo)
                    CheckErrorCodeP300L(intReturnCode, intLoggingCount + 9, strApiLogEntry)
                    ' If the attach call fails, this flag stays False, so the rollback deletes the
                    ' tool without trying to detach it.
                    blnToolAttached = True
                End If

            Catch ex As Exception
                ' Any exception from the rollback is swallowed inside this nested Try, so the
                ' original exception ex is the one passed to AllExceptionHandler.
                Try
                    'If the tool is already created, then delete it.
                    If blnToolCreated = True Then
                        ' The detach uses the same target and location as the attach. Its return
                        ' code is stored but not checked, because this is only cleanup.
                        If blnToolAttached = True Then
                            'Detach the tool.
                            intReturnCode = m_objP300FCommand.DetachTool(GetToolSubSystem(enToolLocation), GetToolLocation(enToolLocation), intTargetNo)
                        End If

                        m_objFCommand.DeleteTool(intToolNo)
                    End If
                Catch exDel As Exception
                    'Swallow this exception since we are already handling one.
                End Try
                ' The flag is set after the rollback attempt, so logging reports a failure whether
                ' or not the cleanup worked.
                doThrowNCError = True
                'Invoke Exception handling
                AllExceptionHandler(strApiMethodName, strApiLogEntryParams, ex, intLoggingCount)
            Finally
                m_objP300FCommand.UnLockApi()
                LogMessage(strApiMethodName, strApiLogEntryParams, ApiLog.loggingRequestType.Standard, doThrowNCError)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Adds an edge to an existing tool. The enumerations are converted to integers first so that
    ''' the range checks and the Short conversions below work on plain numbers.
    ''' </summary>
    Public Sub RegisterToolEdge(ByVal intToolNo As Integer, ByVal enEdgeNo As ToolEdgeEnum, _
         ByVal enSpindleAxis As BasicPositionSpindleEnum, ByVal enBaseCuttingPositionSetting As BaseCuttingPositionSettingEnum, _
         ByVal dblAngle As Double) Implements IP300LSPCommand.RegisterToolEdge
        SyncLock m_objBaseLock

            'Header to log
            Dim strApiMethodName As String
            Dim strApiLogEntryParams As String
            Dim strApiLogEntry As String
            Dim strMsg As String
            Dim intReturnCode As Integer
            Dim intLoggingCount As Integer = 0

            'Flags
            Dim doLogging As Boolean = False
            Dim doThrowNCError As Boolean = False


            ' The conversions run before the Try block, outside the exception handling, but CInt
            ' of an enumeration value does not fail.
            Dim iPrincipalAxis As Integer = CInt(enSpindleAxis)
            Dim iBasicCuttingpositiontype As Integer = CInt(enBaseCuttingPositionSetting)
            Dim iToolEdgeNo As Integer = CInt(enEdgeNo)


            strApiLogEntryParams = ""
            strApiLogEntry = ""

            strApiMethodName = System.Reflection.MethodBase.GetCurrentMethod.ToString
            intReturnCode = 0

            doLogging = False
            doThrowNCError = False
            Try
                'Cycle Validation info.
                'Build parameter string for logging.
                strApiLogEntryParams &= "("
                strApiLogEntryParams &= String.Format("intToolNo {0}", intToolNo.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enEdgeNo {0}", enEdgeNo.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enSpindleAxis {0}", enSpindleAxis.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enBaseCuttingPositionSetting {0}", enBaseCuttingPositionSetting.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("dblAngle {0}", dblAngle.ToString)
                strApiLogEntryParams &= ") - "
                'Complete Log Message
                strApiLogEntry = String.Format("{0}-{1}", strApiMethodName, strApiLogEntryParams)

                'Validate machine type
                ValidateControlType(ControlTypeEnum.P200, intLoggingCount, strApiLogEntry, ValidateLevelEnum.Higher)
                'Validate tool no
                If (intToolNo < 1) Or (intToolNo > 9999) Then
                    strMsg = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                    ThrowNE(intLoggingCount + 1, strApiLogEntry, strMsg)
                End If
                'Validate tool edge
                If (iToolEdgeNo < 1) Or (iToolEdgeNo > 12) Then
                    ' Edge numbers for registration must be 1 to 12, a narrower range than the 0
                    ' to 12 that GetToolEdge accepts for deletion.
                    strMsg = String.Format("Tool edge number {0} is out of range.", iToolEdgeNo.ToString)
                    ThrowNE(intLoggingCount + 2, strApiLogEntry, strMsg)
                End If

                'Validate principle axis (spindle axis)
                If (iPrincipalAxis < 0) Or (iPrincipalAxis > 3) Then
                    strMsg = String.Format("Principle axis number {0} is out of range.", iPrincipalAxis.ToString)
                    ThrowNE(intLoggingCount + 3, strApiLogEntry, strMsg)
                End If

                intReturnCode = m_objP300FCommand.LockApi()
                ' The lock check uses offset 5 because offset 4 is not used in this method.
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 5, strApiLogEntry)

                ' CShort cannot overflow here, because the tool number was limited to 9999 and the
                ' edge to 12. The cutting setting always resolves to 0, and dblAngle is only
                ' logged.
                intReturnCode = m_objP300FCommand.RegisterSimpleEdge(CShort(intToolNo), CShort(iToolEdgeNo), GetBasePositionSpindle(iPrincipalAxis) _
                        , GetBasicCuttingPositionSetting(iBasicCuttingpositiontype), "")
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 6, strApiLogEntry)

            Catch ex As Exception
                doThrowNCError = True
                'Invoke Exception handling
                AllExceptionHandler(strApiMethodName, strApiLogEntryParams, ex, intLoggingCount)
            Finally
                m_objP300FCommand.UnLockApi()
                LogMessage(strApiMethodName, strApiLogEntryParams, ApiLog.loggingRequestType.Standard, doThrowNCError)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Registers a cutting position for one edge of a tool. It checks tool, edge, spindle axis,
    ''' cutting-position type and cutting position before any device call.
    ''' </summary>
    Public Sub RegisterToolCuttingPosition(ByVal intToolNo As Integer, ByVal enEdgeNo As ToolEdgeEnum, _
         ByVal enToolCuttingPosition As ToolCuttingPositionEnum, ByVal enSpindleAxis As BasicPositionSpindleEnum, _
         ByVal enBaseCuttingPositionSetting As BaseCuttingPositionSettingEnum, ByVal dblAngle As Double) Implements IP300LSPCommand.RegisterToolCuttingPosition
        SyncLock m_objBaseLock
            'Header to log
            Dim strApiMethodName As String
            Dim strApiLogEntryParams As String
            Dim strApiLogEntry As String
            Dim strMsg As String
            Dim intReturnCode As Integer
            Dim intLoggingCount As Integer = 0

            'Flags
            Dim doLogging As Boolean = False
            Dim doThrowNCError As Boolean = False

            'declare variable
            Dim iPrincipalAxis As Integer = CInt(enSpindleAxis)
            Dim iBasicCuttingpositiontype As Integer = CInt(enBaseCuttingPositionSetting)
            ' The cutting position is checked here for the range 1 to 20. GetToolCuttingPosition
            ' repeats the same check when it maps the value for the call.
            Dim iCuttingPosition As Integer = CInt(enToolCuttingPosition)
            Dim iToolEdgeNo As Integer = CInt(enEdgeNo)

            strApiLogEntryParams = ""
            strApiLogEntry = ""

            strApiMethodName = System.Reflection.MethodBase.GetCurrentMethod.ToString
            intReturnCode = 0

            doLogging = False
            doThrowNCError = False
            Try
                'Cycle Validation info.
                'Build parameter string for logging.
                strApiLogEntryParams &= "("
                strApiLogEntryParams &= String.Format("intToolNo {0}", intToolNo.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enEdgeNo {0}", enEdgeNo.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enToolCuttingPosition {0}", enToolCuttingPosition.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enSpindleAxis {0}", enSpindleAxis.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enBaseCuttingPositionSetting {0}", enBaseCuttingPositionSetting.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("dblAngle {0}", dblAngle.ToString)
                strApiLogEntryParams &= ") - "
                'Complete Log Message
                strApiLogEntry = String.Format("{0}-{1}", strApiMethodName, strApiLogEntryParams)

                'Validate machine type
                ValidateControlType(ControlTypeEnum.P200, intLoggingCount, strApiLogEntry, ValidateLevelEnum.Higher)
                'Validate tool no
                If (intToolNo < 1) Or (intToolNo > 9999) Then
                    strMsg = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                    ThrowNE(intLoggingCount + 1, strApiLogEntry, strMsg)
                End If
                'Validate tool edge
                If (iToolEdgeNo < 1) Or (iToolEdgeNo > 12) Then
                    strMsg = String.Format("Tool edge number {0} is out of range.", iToolEdgeNo.ToString)
                    ThrowNE(intLoggingCount + 2, strApiLogEntry, strMsg)
                End If

                'Validate principle axis (spindle axis)
                If (iPrincipalAxis < 0) Or (iPrincipalAxis > 3) Then
                    strMsg = String.Format("Principle axis number {0} is out of range.", iPrincipalAxis.ToString)
                    ThrowNE(intLoggingCount + 3, strApiLogEntry, strMsg)
                End If
                'Validate Tool cutting position
                If (iBasicCuttingpositiontype < 0) Or (iBasicCuttingpositiontype > 6) Then
                    strMsg = String.Format("Tool Cutting Position type number {0} is out of range.", iBasicCuttingpositiontype.ToString)
                    ThrowNE(intLoggingCount + 4, strApiLogEntry, strMsg)
                End If
                'Validate Cutting position
                If (iCuttingPosition < 1) Or (iCuttingPosition > 20) Then
                    strMsg = String.Format("Tool Cutting Position number {0} is out of range.", iCuttingPosition.ToString)
                    ' Example: position 21 fails here with offset 5 and is never passed to the
                    ' device.
                    ThrowNE(intLoggingCount + 5, strApiLogEntry, strMsg)
                End If

                intReturnCode = m_objP300FCommand.LockApi()
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 6, strApiLogEntry)

                ' The call sends the tool and edge as Short, the cutting position, the spindle
                ' code, a literal 0 and an empty string. The validated cutting-position type and
                ' dblAngle are not sent.
                intReturnCode = m_objP300FCommand.RegisterSimplePosition(CShort(intToolNo), CShort(iToolEdgeNo), GetToolCuttingPosition(enToolCuttingPosition) _
                        , GetBasePositionSpindle(iPrincipalAxis), CShort(0), "")
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 7, strApiLogEntry)

            Catch ex As Exception
                doThrowNCError = True
                'Invoke Exception handling
                AllExceptionHandler(strApiMethodName, strApiLogEntryParams, ex, intLoggingCount)
            Finally
                m_objP300FCommand.UnLockApi()
                LogMessage(strApiMethodName, strApiLogEntryParams, ApiLog.loggingRequestType.Standard, doThrowNCError)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Detaches whatever tool sits in the given pot at the given location. Only the target number
    ''' and the location mapping are checked.
    ''' </summary>
    Public Sub DetachTool(ByVal intTarget As Integer, ByVal enToolLocation As ToolLocationEnum) Implements IP300LSPCommand.DetachTool
        SyncLock m_objBaseLock

            'Header to log
            Dim strApiMethodName As String
            Dim strApiLogEntryParams As String
            Dim strApiLogEntry As String
            Dim strMsg As String
            Dim intReturnCode As Integer
            Dim intLoggingCount As Integer = 0

            'Flags
            Dim doLogging As Boolean = False
            Dim doThrowNCError As Boolean = False

            strApiLogEntryParams = ""
            strApiLogEntry = ""

            strApiMethodName = System.Reflection.MethodBase.GetCurrentMethod.ToString
            intReturnCode = 0

            doLogging = False
            doThrowNCError = False

            Try
                'Cycle Validation info.
                'Build parameter string for logging.
                strApiLogEntryParams &= "("
                strApiLogEntryParams &= String.Format("intTarget {0}", intTarget.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enToolLocation {0}", enToolLocation.ToString)
                strApiLogEntryParams &= ") - "
                'Complete Log Message
                strApiLogEntry = String.Format("{0}-{1}", strApiMethodName, strApiLogEntryParams)

                'Validate machine type
                ValidateControlType(ControlTypeEnum.P200, intLoggingCount, strApiLogEntry, ValidateLevelEnum.Higher)

                ' This method has no tool-number check, so its step offsets start at 2.
                If (intTarget < 1) Then
                    strMsg = String.Format("target number {0} is out of range.", intTarget.ToString)
                    ThrowNE(intLoggingCount + 2, strApiLogEntry, strMsg)
                End If

                intReturnCode = m_objP300FCommand.LockApi()
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 3, strApiLogEntry)
                'Detach the tool.
                intReturnCode = m_objP300FCommand.DetachTool(GetToolSubSystem(enToolLocation), GetToolLocation(enToolLocation), intTarget)
                ' The location mapping runs inside the device call, after LockApi, so an
                ' unsupported location throws with the lock held and the Finally block releases
                ' it.
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 4, strApiLogEntry)
                System.Threading.Thread.Sleep(m_intWaitTime)
            Catch ex As Exception
                doThrowNCError = True
                AllExceptionHandler(strApiMethodName, strApiLogEntryParams, ex, intLoggingCount)
            Finally
                m_objP300FCommand.UnLockApi()
                LogMessage(strApiMethodName, strApiLogEntryParams, ApiLog.loggingRequestType.Standard, doThrowNCError)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Adds dblValue to an offset entry by calling AddToolOffsetByStr. No range checks are made on
    ''' the offset index or the value, so out-of-range input is left for the device to reject
    ''' through its return code.
    ''' </summary>
    Public Sub AddToolOffset(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, _
         ByVal dblValue As Double, ByVal enToolSubSystem As ToolSubSystemEnum, Optional ByVal intDataUnit As Integer = 0) Implements IP300LSPCommand.AddToolOffset
        SyncLock m_objBaseLock

            'Header to log
            Dim strApiMethodName As String
            Dim strApiLogEntryParams As String
            Dim strApiLogEntry As String
            Dim intReturnCode As Integer
            Dim intLoggingCount As Integer = 0

            'Flags
            Dim doLogging As Boolean = False
            Dim doThrowNCError As Boolean = False

            ' The auxiliary parameter is always sent as 0 by this method and by the two other
            ' offset methods.
            Dim intAuxP1 As Short = 0

            strApiLogEntryParams = ""
            strApiLogEntry = ""

            strApiMethodName = System.Reflection.MethodBase.GetCurrentMethod.ToString
            intReturnCode = 0

            doLogging = False
            doThrowNCError = False
            Try
                'Cycle Validation info.
                'Build parameter string for logging.
                strApiLogEntryParams &= "("
                strApiLogEntryParams &= String.Format("intOffsetIndex {0}", intOffsetIndex.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enAxisIndex {0}", enAxisIndex.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enToolSubSystem {0}", enToolSubSystem.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("dblValue {0}", dblValue.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("intDataUnit {0}", intDataUnit.ToString)
                strApiLogEntryParams &= ") - "
                'Complete Log Message
                strApiLogEntry = String.Format("{0}-{1}", strApiMethodName, strApiLogEntryParams)

                'Validate machine type
                ValidateControlType(ControlTypeEnum.P200, intLoggingCount, strApiLogEntry, ValidateLevelEnum.Higher)

                intReturnCode = m_objP300FCommand.LockApi()
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 1, strApiLogEntry)
                'Add the offset
                intReturnCode = m_objP300FCommand.AddToolOffsetByStr(intOffsetIndex, GetToolSubSystem(enToolSubSystem), intAuxP1, GetAxisIndex(enAxisIndex), GetStyleDataUnit(intDataUnit), dblValue.ToString)
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 2, strApiLogEntry)
                System.Threading.Thread.Sleep(m_intWaitTime)
            Catch ex As Exception
                doThrowNCError = True
                'Invoke Exception handling
                AllExceptionHandler(strApiMethodName, strApiLogEntryParams, ex, intLoggingCount)
            Finally
                m_objP300FCommand.UnLockApi()
                LogMessage(strApiMethodName, strApiLogEntryParams, ApiLog.loggingRequestType.Standard, doThrowNCError)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Same checks and mapping as AddToolOffset, but it calls CalToolOffsetByStr. Any difference
    ''' between the add, calculate and set operations comes only from the device call used.
    ''' </summary>
    Public Sub CalToolOffset(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, _
         ByVal dblValue As Double, ByVal enToolSubSystem As ToolSubSystemEnum, Optional ByVal intDataUnit As Integer = 0) Implements IP300LSPCommand.CalToolOffset
        SyncLock m_objBaseLock

            'Header to log
            Dim strApiMethodName As String
            Dim strApiLogEntryParams As String
            Dim strApiLogEntry As String
            Dim intReturnCode As Integer
            Dim intLoggingCount As Integer = 0

            'Flags
            Dim doLogging As Boolean = False
            Dim doThrowNCError As Boolean = False

            Dim intAuxP1 As Short = 0

            strApiLogEntryParams = ""
            strApiLogEntry = ""

            strApiMethodName = System.Reflection.MethodBase.GetCurrentMethod.ToString
            intReturnCode = 0

            doLogging = False
            doThrowNCError = False
            Try
                'Cycle Validation info.
                'Build parameter string for logging.
                strApiLogEntryParams &= "("
                strApiLogEntryParams &= String.Format("intOffsetIndex {0}", intOffsetIndex.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enAxisIndex {0}", enAxisIndex.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enToolSubSystem {0}", enToolSubSystem.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("dblValue {0}", dblValue.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("intDataUnit {0}", intDataUnit.ToString)
                strApiLogEntryParams &= ") - "
                'Complete Log Message
                strApiLogEntry = String.Format("{0}-{1}", strApiMethodName, strApiLogEntryParams)

                'Validate machine type
                ValidateControlType(ControlTypeEnum.P200, intLoggingCount, strApiLogEntry, ValidateLevelEnum.Higher)

                intReturnCode = m_objP300FCommand.LockApi()
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 1, strApiLogEntry)
                'Calculate the offset
                intReturnCode = m_objP300FCommand.CalToolOffsetByStr(intOffsetIndex, GetToolSubSystem(enToolSubSystem), intAuxP1, GetAxisIndex(enAxisIndex), GetStyleDataUnit(intDataUnit), dblValue.ToString)
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 2, strApiLogEntry)
                ' After this call the method waits m_intWaitTime twice in a row, so it holds both
                ' locks for double the pause used by the other operations.
                System.Threading.Thread.Sleep(m_intWaitTime)
                System.Threading.Thread.Sleep(m_intWaitTime)
            Catch ex As Exception
                doThrowNCError = True
                'Invoke Exception handling
                AllExceptionHandler(strApiMethodName, strApiLogEntryParams, ex, intLoggingCount)
            Finally
                m_objP300FCommand.UnLockApi()
                LogMessage(strApiMethodName, strApiLogEntryParams, ApiLog.loggingRequestType.Standard, doThrowNCError)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Overwrites an offset entry through SetToolOffsetByStr, using the same index, subsystem,
    ''' axis, data-unit and text-value arguments as AddToolOffset and CalToolOffset.
    ''' </summary>
    Public Sub SetToolOffset(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, _
         ByVal dblValue As Double, ByVal enToolSubSystem As ToolSubSystemEnum, Optional ByVal intDataUnit As Integer = 0) Implements IP300LSPCommand.SetToolOffset
        SyncLock m_objBaseLock

            'Header to log
            Dim strApiMethodName As String
            Dim strApiLogEntryParams As String
            Dim strApiLogEntry As String
            Dim intReturnCode As Integer
            Dim intLoggingCount As Integer = 0

            'Flags
            Dim doLogging As Boolean = False
            Dim doThrowNCError As Boolean = False

            Dim intAuxP1 As Short = 0

            strApiLogEntryParams = ""
            strApiLogEntry = ""

            strApiMethodName = System.Reflection.MethodBase.GetCurrentMethod.ToString
            intReturnCode = 0

            doLogging = False
            doThrowNCError = False
            Try
                'Cycle Validation info.
                'Build parameter string for logging.
                strApiLogEntryParams &= "("
                strApiLogEntryParams &= String.Format("intOffsetIndex {0}", intOffsetIndex.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enAxisIndex {0}", enAxisIndex.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("enToolSubSystem {0}", enToolSubSystem.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("dblValue {0}", dblValue.ToString)
                strApiLogEntryParams &= ", "
                strApiLogEntryParams &= String.Format("intDataUnit {0}", intDataUnit.ToString)
                strApiLogEntryParams &= ") - "
                'Complete Log Message
                strApiLogEntry = String.Format("{0}-{1}", strApiMethodName, strApiLogEntryParams)

                'Validate machine type
                ValidateControlType(ControlTypeEnum.P200, intLoggingCount, strApiLogEntry, ValidateLevelEnum.Higher)

                intReturnCode = m_objP300FCommand.LockApi()
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 1, strApiLogEntry)
                'Set the offset
                intReturnCode = m_objP300FCommand.SetToolOffsetByStr(intOffsetIndex, GetToolSubSystem(enToolSubSystem), intAuxP1, GetAxisIndex(enAxisIndex), GetStyleDataUnit(intDataUnit), dblValue.ToString)
                CheckErrorCodeP300L(intReturnCode, intLoggingCount + 2, strApiLogEntry)
                System.Threading.Thread.Sleep(m_intWaitTime)
            Catch ex As Exception
                doThrowNCError = True
                'Invoke Exception handling
                AllExceptionHandler(strApiMethodName, strApiLogEntryParams, ex, intLoggingCount)
            Finally
                m_objP300FCommand.UnLockApi()
                LogMessage(strApiMethodName, strApiLogEntryParams, ApiLog.loggingRequestType.Standard, doThrowNCError)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' These four overloads throw before taking m_objBaseLock and without logging, so the caller
    ''' gets the NotSupportedException directly. The message includes the control type reported by
    ''' GetControlType.
    ''' </summary>
    Public Sub DeleteToolCuttingPosition(ByVal intToolNo As Integer, ByVal enToolEdge As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum) Implements IP300LSPCommand.DeleteToolCuttingPosition
        Throw New NotSupportedException("Function cannot be supported by this control type - " & GetControlType.ToString)
    End Sub

    Public Sub SetToolOffset(ByVal intToolNo As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal enEdgeNo As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum, ByVal dblValue As Double, Optional ByVal intDataUnit As Integer = 0) Implements IP300LSPCommand.SetToolOffset
        Throw New NotSupportedException("Function cannot be supported by this control type - " & GetControlType.ToString)
    End Sub

    Public Sub AddToolOffset(ByVal intToolNo As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal enEdgeNo As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum, ByVal dblValue As Double, Optional ByVal intDataUnit As Integer = 0) Implements IP300LSPCommand.AddToolOffset
        Throw New NotSupportedException("Function cannot be supported by this control type - " & GetControlType.ToString)
    End Sub

    Public Sub CalToolOffset(ByVal intToolNo As Integer, ByVal enAxisIndex As ToolOffsetAxisIndexEnum, ByVal enEdgeNo As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum, ByVal dblValue As Double, Optional ByVal intDataUnit As Integer = 0) Implements IP300LSPCommand.CalToolOffset
        Throw New NotSupportedException("Function cannot be supported by this control type - " & GetControlType.ToString)
    End Sub

#End Region '  #Region "Tool Operations"

#Region "Tool Support Functions"

    ''' <summary>
    ''' Converts the cutting position to Short and allows only 1 to 20. For example, 20 passes
    ''' through unchanged and 0 throws NotSupportedException.
    ''' </summary>
    Private Function GetToolCuttingPosition(ByVal enToolCuttingPosition As ToolCuttingPositionEnum) As Short
        Dim shtToolCuttingPosition As Short = CShort(enToolCuttingPosition)

        If (shtToolCuttingPosition < 1 Or shtToolCuttingPosition > 20) Then
            Throw New NotSupportedException("Invalid tool cutting position number " & shtToolCuttingPosition.ToString)
        End If

        Return shtToolCuttingPosition
    End Function

    ''' <summary>
    ''' Passes the edge number through as a Short when it lies in 0 to 12. Unlike the registration
    ''' checks, edge 0 is accepted here.
    ''' </summary>
    Private Function GetToolEdge(ByVal enEdgeIndex As ToolEdgeEnum) As Short
        Dim shtEdgeIndex As Short = CShort(enEdgeIndex)

        If (shtEdgeIndex < 0 Or shtEdgeIndex > 12) Then
            Throw New NotSupportedException("Invalid tool edge number " & shtEdgeIndex.ToString)
        End If

        Return shtEdgeIndex
    End Function

    ''' <summary>
    ''' Maps the public axis enumeration to the device axis index: X_Axis gives 0, Z_Axis gives 1
    ''' and YI_Axis gives 5. Every other axis throws NotSupportedException, after the API lock is
    ''' already held in the offset methods.
    ''' </summary>
    Private Function GetAxisIndex(ByVal enAxisIndex As ToolOffsetAxisIndexEnum) As Short
        Dim shtAxisIndex As Short

        Select Case enAxisIndex
            Case ToolOffsetAxisIndexEnum.X_Axis
                shtAxisIndex = 0
            Case ToolOffsetAxisIndexEnum.Z_Axis
                shtAxisIndex = 1
            Case ToolOffsetAxisIndexEnum.YI_Axis
                shtAxisIndex = 5
            Case Else
                Throw New NotSupportedException("Invalid Axis index " & enAxisIndex.ToString)
        End Select

        Return shtAxisIndex
    End Function

    ''' <summary>
    ''' Turns a location into the operation-type byte sent with attach, detach and register calls: A
    ''' gives 0, B gives 1, C gives 2 and A2 gives 4. H1_Turret and Magazine get a separate message
    ''' naming the location as unsupported on this control.
    ''' </summary>
    Private Function GetToolLocation(ByVal enToolLocation As ToolLocationEnum) As Byte
        Dim bytToolLocation As Byte
        Select Case enToolLocation
            Case ToolLocationEnum.A_Turret
                bytToolLocation = 0
            Case ToolLocationEnum.B_Turret
                bytToolLocation = 1
            Case ToolLocationEnum.C_Turret
                bytToolLocation = 2
            Case ToolLocationEnum.A2_Turret
                bytToolLocation = 4
            Case ToolLocationEnum.H1_Turret
                Throw New NotSupportedException("Tool location cannot be supported in this control - " & enToolLocation.ToString)
            Case ToolLocationEnum.Magazine
                Throw New NotSupportedException("Tool location cannot be supported in this control - " & enToolLocation.ToString)
            Case Else
                Throw New NotSupportedException("Invalid Register Tool Operation Type " & enToolLocation.ToString)
        End Select

        Return bytToolLocation
    End Function

    ''' <summary>
    ''' Gives the subsystem code for each supported turret: A gives 22, B gives 24, C gives 28 and
    ''' A2 gives 26. Callers use it together with GetToolLocation, so a location supported by one
    ''' function must also be listed in the other.
    ''' </summary>
    Private Function GetToolSubSystem(ByVal enValue As ToolLocationEnum) As Short
        Dim shtToolSubSystem As Short
        'Get Tool Subsystem based on Tool location type enumerator.
        Select Case enValue
            Case ToolLocationEnum.A_Turret
                shtToolSubSystem = 22
            Case ToolLocationEnum.B_Turret
                shtToolSubSystem = 24
            Case ToolLocationEnum.C_Turret
                shtToolSubSystem = 28
            Case ToolLocationEnum.A2_Turret
                shtToolSubSystem = 26
            Case Else
                Throw New NotSupportedException(String.Format("Failed to get Tool SubSystem for tool location {0} - Invalid or not tool location for this control type", enValue.ToString))
        End Select


        Return shtToolSubSystem
    End Function

    ''' <summary>
    ''' Maps the four supported kinds to 1 to 4. The preliminary CShort value is used only in the
    ''' message when an unlisted kind throws NotSupportedException.
    ''' </summary>
    Private Function GetToolKind(ByVal enToolKind As SettingToolKindEnum) As Short
        Dim shtToolKind As Short
        shtToolKind = CShort(enToolKind)

        Select Case enToolKind
            Case SettingToolKindEnum.L_Tool
                shtToolKind = 1
            Case SettingToolKindEnum.M_Tool
                shtToolKind = 2
            Case SettingToolKindEnum.SensorTool
                shtToolKind = 3
            Case SettingToolKindEnum.DummyTool
                shtToolKind = 4
            Case Else
                Throw New NotSupportedException(String.Format("Invalid tool kind value {0}", shtToolKind.ToString))
        End Select

        Return shtToolKind
    End Function

    ''' <summary>
    ''' Always returns 0, so the size passed to the tool registration never depends on its argument.
    ''' </summary>
    Private Function GetToolSize(ByVal enToolSize As SettingToolSizeEnum) As Short
        Return 0 ' We don't need this for 300L control type
    End Function

    ''' <summary>
    ''' Maps None, Spindle_1, Spindle_2 and Spindle_12 to 0 to 3 and returns the value widened to
    ''' Integer. RegisterTool and the edge and position methods limit the spindle axis to 0 to 3
    ''' before calling it.
    ''' </summary>
    Private Function GetBasePositionSpindle(ByVal enBasicPositionSpindle As BasicPositionSpindleEnum) As Integer
        Dim shtBasicPositionSpindle As Short
        Select Case enBasicPositionSpindle
            Case BasicPositionSpindleEnum.None
                shtBasicPositionSpindle = 0
            Case BasicPositionSpindleEnum.Spindle_1
                shtBasicPositionSpindle = 1
            Case BasicPositionSpindleEnum.Spindle_2
                shtBasicPositionSpindle = 2
            Case BasicPositionSpindleEnum.Spindle_12
                shtBasicPositionSpindle = 3
            Case Else
                Throw New NotSupportedException(String.Format("Invalid basic position spindle value {0}", shtBasicPositionSpindle.ToString))
        End Select

        Return shtBasicPositionSpindle
    End Function

    ''' <summary>
    ''' Always returns 0, so registration and edge calls send a cutting setting of 0 whatever the
    ''' caller chose.
    ''' </summary>
    Private Function GetBasicCuttingPositionSetting(ByVal enBasicCuttingPositionSetting As BaseCuttingPositionSettingEnum) As Integer

        Return 0 ' We don't need this for 300L type of control
    End Function

#End Region '#Region "Tool Support Functions"

#End Region '#Region "Command Operations"


End Class
End Namespace
