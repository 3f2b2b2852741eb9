' Wraps tool-table commands for a control and splits them into two groups. The first group covers
' pot registration, next-tool setup and turret-station setup. These methods check the control type
' and arguments, map the setting enums to fixed Short codes through three private lookups, call a
' numeric-return command on m_objCommand, and turn its return value into an exception whose error
' code is offset from a per-method base. The second group forwards tool, edge and cutting-position
' requests to the m_objFCommand object, which the constructors create, and then sleeps
' m_intWaitTime. Every public method records its arguments for the log, passes any exception to
' AllExceptionHandler and logs in Finally with the error flag.
Imports Lorvelio.CLCMDAPI.Common.CommonMember
Imports Lorvelio.CLCMDAPI.Enumerations

Namespace CommandAPI
''' <summary>
''' Class id and name go to the base constructor. Every public method here depends on the base
''' having a command object in place: m_objCommand for the pot and station group, and m_objFCommand
''' for the tool, edge and cutting-position group.
''' </summary>
Public Class CATC
    Inherits CBase

    ''' <summary>
    ''' Passed to the base constructor so that log and error output from this class carry this name.
    ''' </summary>
    Private Const m_strClassName As String = "CATC"
    Private Const m_intLibraryVersion As Long = 1
    ''' <summary>
    ''' Shared, so one lock covers every CATC instance: pot and station commands from different
    ''' instances never overlap. The tool, edge and cutting-position methods lock m_objBaseLock
    ''' instead, so they do not wait on this object.
    ''' </summary>
    Private Shared m_objLock As Object = New Object

#Region "Constructor"

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        ' Both constructors create the FCommand object. A failure is passed to
        ' the handler with code 1000 here and 1010 in the other constructor, and is logged either
        ' way.
        MyBase.New(modMain.CATC_CLASS_ID, m_strClassName)

        ' Base error code for this constructor. The parameter string stays "() - " because there
        ' are no arguments, and the Variables log entry in Finally is written whether or not
        ' CreateFCommand fails.
        Dim intErrCodeIn As Integer = 1000
        Dim strFncName As String = "New"
        Dim strErrMsg As String = ""
        Dim strDoingTrace As String = ""
        Dim strStackInfo As String = ""
        Dim strAddInfo As String = ""
        Dim bolErrOccoured As Boolean = False

        Try
            ' Keeps the same "(args) - " shape that every other method in the class uses for its
            ' log prefix.
            strStackInfo &= "("
            strStackInfo &= ") - "
            '
            ' Create FCommand.
            '
            CreateFCommand()

        Catch ex As Exception

            bolErrOccoured = True
            ' Only a failure in CreateFCommand reaches this handler. MyBase.New must be the first
            ' statement, so it runs before the Try and its exceptions are not caught here.
            AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

        Finally

            ' Finally runs even if AllExceptionHandler raises again, so construction is logged on
            ' both success and failure.
            LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Variables, bolErrOccoured)

        End Try

    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="strLoggingName">Logging Name</param>
    Public Sub New(ByVal strLoggingName As String)
        ' Same as the parameterless constructor, except the logging name also goes to the base
        ' class.
        MyBase.New(modMain.CATC_CLASS_ID, m_strClassName, strLoggingName)

        ' A distinct base code, so a failure here can be told apart from one in the parameterless
        ' constructor.
        Dim intErrCodeIn As Integer = 1010
        Dim strFncName As String = "New"
        Dim strErrMsg As String = ""
        Dim strDoingTrace As String = ""
        Dim strStackInfo As String = ""
        Dim strAddInfo As String = ""
        Dim bolErrOccoured As Boolean = False

        Try
            strStackInfo &= "("
            ' Puts the logging name in the log prefix, for example "(strLoggingName X) - ".
            strStackInfo &= String.Format("strLoggingName {0}", strLoggingName)
            strStackInfo &= ") - "
            '
            ' Create FCommand.
            '
            CreateFCommand()

        Catch ex As Exception

            bolErrOccoured = True
            AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

        Finally

            LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Variables, bolErrOccoured)

        End Try

    End Sub

#End Region

#Region "Private Function"

    ''' <summary>
    ''' Gets the tool kind which matches with the setting.
    ''' </summary>
    ''' <param name="enToolKind">The tool kind.</param>
    ''' <returns>value matches with the given tool kind.</returns>
    ''' <remarks>DLL internal usage only.</remarks>
    Private Function GetToolKind(ByVal enToolKind As SettingToolKindEnum) As Short

        ' The initial cast only feeds the Else message, because every listed case overwrites it.
        ' An enum value outside the Short range makes CShort raise OverflowException under VB's
        ' default overflow checking before the Select runs, and callers wrap that the same way as
        ' NotSupportedException.
        Dim shtToolKind As Short = CShort(enToolKind)

        ' Example: L_Tool returns 8192 and SensorTool returns 2048. Each result has exactly one
        ' bit set in a 16-bit value, and DummyTool uses the sign bit, which is why it is -32768.
        Select Case enToolKind
            Case SettingToolKindEnum.DummyTool
                shtToolKind = -32768
            Case SettingToolKindEnum.L_Tool
                shtToolKind = 8192
            Case SettingToolKindEnum.M_Tool
                shtToolKind = 4096
            Case SettingToolKindEnum.SensorTool
                shtToolKind = 2048
            ' Any other tool kind is rejected instead of passed through, so only the four mapped
            ' codes can reach the command.
            Case Else
                'throw a new not supported exception
                Throw New NotSupportedException(String.Format("Invalid tool kind value {0}", shtToolKind.ToString()))

        End Select

        Return shtToolKind

    End Function

    ''' <summary>
    ''' Gets the tool size which matches with the setting.
    ''' </summary>
    ''' <param name="enToolSize">The tool size.</param>
    ''' <returns>value matches with the given tool size.</returns>
    ''' <remarks>DLL internal usage only.</remarks>
    Private Function GetToolSize(ByVal enToolSize As SettingToolSizeEnum) As Short

        ' As in GetToolKind, the cast value is only used in the error text, and an out-of-range
        ' enum raises OverflowException here.
        Dim shtToolSize As Short = CShort(enToolSize)

        ' Example: Standard maps to 128 and SL_Tool maps to 4. All six results are single bits
        ' from 4 to 128, so none of them overlaps the tool-kind or return-magazine codes.
        Select Case enToolSize
            Case SettingToolSizeEnum.H_Tool
                shtToolSize = 8
            Case SettingToolSizeEnum.SL_Tool
                shtToolSize = 4
            Case SettingToolSizeEnum.E_Tool
                shtToolSize = 16
            Case SettingToolSizeEnum.B_Tool
                shtToolSize = 32
            Case SettingToolSizeEnum.BR_Tool
                shtToolSize = 64
            Case SettingToolSizeEnum.Standard
                shtToolSize = 128
            Case Else
                'throw a new not supported exception
                Throw New NotSupportedException(String.Format("Invalid tool size value {0}", shtToolSize.ToString()))

        End Select

        Return shtToolSize

    End Function

    ''' <summary>
    ''' Gets the return magazine which matches with the setting.
    ''' </summary>
    ''' <param name="enReturnMagazine">The return magazine.</param>
    ''' <returns>value matches with the given return magazine.</returns>
    ''' <remarks>DLL internal usage only.</remarks>
    Private Function GetReturnMagazine(ByVal enReturnMagazine As ReturnMagazineEnum) As Short

        ' The cast value appears only in the Else message. MG2 maps to 0, the same value
        ' UnRegisterToolPot sends for the return magazine.
        Dim shtReturnMagazine As Short = CShort(enReturnMagazine)

        ' Example: MG1 gives 256 and MG2 gives 0. Any other value throws, and the calling method
        ' turns that into its "invalid tool setting" error.
        Select Case enReturnMagazine
            Case ReturnMagazineEnum.MG1
                shtReturnMagazine = 256
            Case ReturnMagazineEnum.MG2
                shtReturnMagazine = 0
            Case Else
                'throw a new not supported exception
                Throw New NotSupportedException(String.Format("Invalid return magazine value {0}", shtReturnMagazine.ToString()))

        End Select

        Return shtReturnMagazine

    End Function

#End Region

    ''' <summary>
    ''' Clears a pot by sending EachTolDataSet with the pot number and zero for the tool number,
    ''' kind, size and return magazine. The control type must match P200 exactly, and the pot number
    ''' must be at least 1.
    ''' </summary>
    Public Sub UnRegisterToolPot(ByVal intPotNo As Integer)

        ' Error codes are offsets from this base: 3011 for a bad pot number and 3012 for the
        ' command result. Anything else, such as a pot number above 32767 failing the Short cast,
        ' reaches the outer handler with 3010.
        Dim intErrCodeIn As Integer = 3010
        Dim strFncName As String = "UnRegisterToolPot"
        Dim strErrMsg As String = ""
        Dim strDoingTrace As String
        Dim strStackInfo As String
        Dim bolErrOccoured As Boolean = False

        ' These zeros are the clearing values sent to the command. Unlike RegisterToolPot, none of
        ' them goes through the enum lookups.
        Dim shtMagazine As Short = 0
        Dim shtToolKind As Short = 0
        Dim shtToolSize As Short = 0
        Dim shtReturnMagazine As Short = 0
        Dim intRetValue As Integer

        Try

            ' Holds the Shared lock for validation and the command call, so one pot or station
            ' command runs at a time across all instances.
            SyncLock m_objLock 'Support increased thread safety

                ' strStackInfo starts as Nothing, and VB treats Nothing as an empty string in
                ' concatenation, so this yields "(intPotNo 5) - " for pot 5.
                strStackInfo &= "("
                strStackInfo &= String.Format("intPotNo {0}", intPotNo.ToString())
                strStackInfo &= ") - "
                strDoingTrace = String.Format("Un-register pot number {0}", intPotNo.ToString())
                '
                ' Validates.
                '
                ValidateControlType(ControlTypeEnum.P200, intErrCodeIn, strDoingTrace, ValidateLevelEnum.Exact)
                ' Runs after ValidateControlType, so a wrong control type is reported before a bad
                ' pot number. Zero and negative pots go to ThrowNE with 3011.
                If intPotNo < 1 Then
                    strErrMsg = String.Format("Pot number {0} is out of range.", intPotNo.ToString())
                    ThrowNE(intErrCodeIn + 1, strDoingTrace, strErrMsg)
                End If

                ' Example: pot 7 sends EachTolDataSet(0, 0, 0, 0, 7). The pot number is narrowed
                ' to Short at this point.
                intRetValue = m_objCommand.EachTolDataSet(shtMagazine, shtToolKind, shtToolSize, shtReturnMagazine, CType(intPotNo, Short))
                ' Any non-success result from the command is reported under 3012.
                CheckErrorCode(intRetValue, intErrCodeIn + 2, strDoingTrace)

            End SyncLock

        Catch ex As Exception

            bolErrOccoured = True
            ' Every failure inside the Try, whether from validation, ThrowNE or CheckErrorCode,
            ' arrives here with the base code 3010 alongside the exception.
            AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

        Finally

            ' Logged as a void method call, with the flag showing whether the handler ran.
            LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Void_Methods, bolErrOccoured)

        End Try

    End Sub

    ''' <summary>
    ''' Registers a tool into a pot through the same EachTolDataSet command that UnRegisterToolPot
    ''' uses, but with real values. Both numbers must be at least 1, and the three setting enums are
    ''' mapped to Short codes before the call.
    ''' </summary>
    Public Sub RegisterToolPot(ByVal intPotNo As Integer, ByVal intToolNo As Integer, ByVal enSettingToolKind As SettingToolKindEnum, ByVal enSettingToolSize As SettingToolSizeEnum, ByVal enReturnMagazine As ReturnMagazineEnum)

        ' Offsets: 3021 for the pot number, 3022 for the tool number, 3023 for bad setting data or
        ' a command error, and 3024 for a return of 99705.
        Dim intErrCodeIn As Integer = 3020
        Dim strFncName As String = "RegisterToolPot"
        Dim strErrMsg As String = ""
        Dim strDoingTrace As String = ""
        Dim strStackInfo As String = ""
        Dim strAddInfo As String = ""
        Dim bolErrOccoured As Boolean = False

        Dim shtToolKind As Short
        Dim shtToolSize As Short
        Dim shtReturnMagazine As Short
        Dim intRetValue As Integer

        Try

            SyncLock m_objLock 'Support increased thread safety

                strStackInfo &= "("
                strStackInfo &= String.Format("intPotNo {0}", intPotNo.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("intToolNo {0}", intToolNo.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enSettingToolKind {0}", enSettingToolKind.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enToolSizeEnum {0}", enSettingToolSize.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enReturnMagazine {0}", enReturnMagazine.ToString())
                strStackInfo &= ") - "

                ' The trace text goes to ThrowNE and CheckErrorCode, so every error from this
                ' method names all five inputs.
                strDoingTrace = String.Format("register tool pot for pot number {0}, tool number {1}, took kind {2}, tool size {3}, and return magazin {4}", intPotNo.ToString(), intToolNo.ToString(), enSettingToolKind.ToString(), enSettingToolSize.ToString(), enReturnMagazine.ToString())
                '
                ' Validates.
                '
                ValidateControlType(ControlTypeEnum.P200, intErrCodeIn, strDoingTrace, ValidateLevelEnum.Exact)
                ' Pot and tool numbers are checked in this order, so when both are bad only the
                ' pot error (3021) is raised.
                If intPotNo < 1 Then
                    strErrMsg = String.Format("Pot number {0} is out of range.", intPotNo.ToString())
                    ThrowNE(intErrCodeIn + 1, strDoingTrace, strErrMsg)
                End If
                If intToolNo < 1 Then
                    strErrMsg = String.Format("Tool number {0} is out of range.", intToolNo.ToString())
                    ThrowNE(intErrCodeIn + 2, strDoingTrace, strErrMsg)
                End If

                ' This inner Try wraps only the three lookups. A NotSupportedException or
                ' OverflowException from them becomes a single "Invalid tool setting data" error
                ' carrying the original message.
                Try
                    shtToolKind = GetToolKind(enSettingToolKind)
                    shtToolSize = GetToolSize(enSettingToolSize)
                    shtReturnMagazine = GetReturnMagazine(enReturnMagazine)

                Catch ex As System.Exception
                    'generate not valid exception
                    strErrMsg = String.Format("Invalid tool setting data - {0}", ex.Message())

                    ' The exception from ThrowNE leaves the inner Catch and reaches the outer
                    ' handler, so the command is never sent.
                    ThrowNE(intErrCodeIn + 3, strDoingTrace, strErrMsg)

                End Try

                ' Example: pot 5, tool 12, L_Tool, Standard, MG1 sends EachTolDataSet(12, 8192,
                ' 128, 256, 5). A tool or pot number above 32767 fails the Short cast and goes to
                ' the outer handler.
                intRetValue = m_objCommand.EachTolDataSet(CType(intToolNo, Short), shtToolKind, shtToolSize, shtReturnMagazine, CType(intPotNo, Short))
                ' The command's 99705 result is reported as a tool-number range error with 3024
                ' before the general check, because the local check only rejects numbers below 1.
                If intRetValue = 99705 Then
                    strErrMsg = String.Format("Tool number {0} is out of range.", intToolNo.ToString())
                    ThrowNE(intErrCodeIn + 4, strDoingTrace, strErrMsg)
                Else
                    ' Any other result is checked under 3023, the same code the setting-lookup
                    ' failure uses.
                    CheckErrorCode(intRetValue, intErrCodeIn + 3, strDoingTrace)
                End If

            End SyncLock

        Catch ex As Exception

            bolErrOccoured = True
            AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

        Finally

            LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Void_Methods, bolErrOccoured)

        End Try

    End Sub

    ''' <summary>
    ''' Sets the next tool through NxTolDataSet, which takes no pot number. Here tool number 0 is
    ''' accepted, because the check only rejects negatives, unlike RegisterToolPot.
    ''' </summary>
    Public Sub SetNextTool(ByVal intToolNo As Integer, ByVal enSettingToolKind As SettingToolKindEnum, ByVal enSettingToolSize As SettingToolSizeEnum, ByVal enReturnMagazine As ReturnMagazineEnum)

        ' Offsets: 3031 for a negative tool number, 3032 for bad setting data, and 3033 both for a
        ' 99705 result and for any other command error.
        Dim intErrCodeIn As Integer = 3030
        Dim strFncName As String = "SetNextTool"
        Dim strErrMsg As String = ""
        Dim strDoingTrace As String
        Dim strStackInfo As String
        Dim bolErrOccoured As Boolean = False

        Dim shtToolKind As Short
        Dim shtToolSize As Short
        Dim shtReturnMagazine As Short
        Dim intRetValue As Integer

        Try

            SyncLock m_objLock 'Support increased thread safety

                strStackInfo &= "("
                strStackInfo &= String.Format("intToolNo {0}", intToolNo.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enSettingToolKind {0}", enSettingToolKind.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enToolSizeEnum {0}", enSettingToolSize.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enReturnMagazine {0}", enReturnMagazine.ToString())
                strStackInfo &= ") - "

                strDoingTrace = String.Format("set next tool for tool number {0}, took kind {1}, tool size {2}, and return magazin {3}", intToolNo.ToString(), enSettingToolKind.ToString(), enSettingToolSize.ToString(), enReturnMagazine.ToString())
                '
                ' Validates.
                '
                ValidateControlType(ControlTypeEnum.P200, intErrCodeIn, strDoingTrace, ValidateLevelEnum.Exact)
                ' Example: intToolNo 0 passes and is sent as 0, while -1 goes to ThrowNE with
                ' 3031.
                If intToolNo < 0 Then
                    strErrMsg = String.Format("Tool number {0} is out of range.", intToolNo.ToString())
                    ThrowNE(intErrCodeIn + 1, strDoingTrace, strErrMsg)
                End If

                Try
                    shtToolKind = GetToolKind(enSettingToolKind)
                    shtToolSize = GetToolSize(enSettingToolSize)
                    shtReturnMagazine = GetReturnMagazine(enReturnMagazine)

                Catch ex As System.Exception
                    'generate not valid exception
                    strErrMsg = String.Format("Invalid tool setting data - {0}", ex.Message())

                    ' Setting-lookup failures are reported under 3032 and stop the method before
                    ' NxTolDataSet is called.
                    ThrowNE(intErrCodeIn + 2, strDoingTrace, strErrMsg)

                End Try

                ' Example: tool 3, M_Tool, E_Tool, MG2 sends NxTolDataSet(3, 4096, 16, 0).
                intRetValue = m_objCommand.NxTolDataSet(CType(intToolNo, Short), shtToolKind, shtToolSize, shtReturnMagazine)
                ' 99705 gets its own message, but it carries code 3033, the same code as the
                ' general result check below.
                If intRetValue = 99705 Then
                    strErrMsg = String.Format("Tool number {0} is out of range.", intToolNo.ToString())
                    ThrowNE(intErrCodeIn + 3, strDoingTrace, strErrMsg)
                Else
                    ' Any other result is checked under 3033.
                    CheckErrorCode(intRetValue, intErrCodeIn + 3, strDoingTrace)
                End If

            End SyncLock

        Catch ex As Exception

            bolErrOccoured = True
            AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

        Finally

            LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Void_Methods, bolErrOccoured)

        End Try

    End Sub

    ''' <summary>
    ''' Sets a tool into a turret station through TrtTolDataSet. The flow matches SetNextTool, plus
    ''' a station argument, and tool number 0 is allowed here as well.
    ''' </summary>
    Public Sub SetToolInStation(ByVal intToolNo As Integer, ByVal enSettingToolKind As SettingToolKindEnum, ByVal enSettingToolSize As SettingToolSizeEnum, ByVal enReturnMagazine As ReturnMagazineEnum, ByVal enTurretStation As TurretStationEnum)

        Dim intErrCodeIn As Integer = 3050
        Dim strFncName As String = "SetToolInStation"
        Dim strErrMsg As String = ""
        Dim strDoingTrace As String
        Dim strStackInfo As String
        Dim bolErrOccoured As Boolean = False

        Dim intRetValue As Integer

        Dim shtToolKind As Short
        Dim shtToolSize As Short
        Dim shtReturnMagazine As Short
        ' The station is converted to Integer here and narrowed to Short only at the call. A value
        ' outside the Short range fails there and reaches the outer handler with 3050.
        Dim intTurretStation As Integer = enTurretStation

        Try

            SyncLock m_objLock 'Support increased thread safety

                strStackInfo &= "("
                strStackInfo &= String.Format("intToolNo {0}", intToolNo.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enSettingToolKind {0}", enSettingToolKind.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enToolSizeEnum {0}", enSettingToolSize.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enReturnMagazine {0}", enReturnMagazine.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enTurretStation {0}", enTurretStation.ToString())
                strStackInfo &= ") - "

                strDoingTrace = String.Format("set tool in station for tool number {0}, took kind {1}, tool size {2}, return magazin {3}, and station {4}", intToolNo.ToString(), enSettingToolKind.ToString(), enSettingToolSize.ToString(), enReturnMagazine.ToString(), enTurretStation.ToString())
                '
                ' Validates.
                '
                ValidateControlType(ControlTypeEnum.P200, intErrCodeIn, strDoingTrace, ValidateLevelEnum.Exact)
                If intToolNo < 0 Then
                    strErrMsg = String.Format("Tool number {0} is out of range.", intToolNo.ToString())
                    ThrowNE(intErrCodeIn + 1, strDoingTrace, strErrMsg)
                End If

                Try
                    shtToolKind = GetToolKind(enSettingToolKind)
                    shtToolSize = GetToolSize(enSettingToolSize)
                    shtReturnMagazine = GetReturnMagazine(enReturnMagazine)

                Catch ex As System.Exception
                    'generate not valid exception
                    strErrMsg = String.Format("Invalid tool setting data - {0}", ex.Message())

                    ThrowNE(intErrCodeIn + 2, strDoingTrace, strErrMsg)

                End Try

                ' Example: tool 4, SensorTool, B_Tool, MG1 with station value s sends
                ' TrtTolDataSet(4, 2048, 32, 256, s).
                intRetValue = m_objCommand.TrtTolDataSet(CType(intToolNo, Short), shtToolKind, shtToolSize, shtReturnMagazine, CType(intTurretStation, Short))
                ' Offsets follow SetNextTool: 99705 and the general check both use 3053, after
                ' 3051 for the tool number and 3052 for setting data.
                If intRetValue = 99705 Then
                    strErrMsg = String.Format("Tool number {0} is out of range.", intToolNo.ToString())
                    ThrowNE(intErrCodeIn + 3, strDoingTrace, strErrMsg)
                Else
                    CheckErrorCode(intRetValue, intErrCodeIn + 3, strDoingTrace)
                End If

            End SyncLock

        Catch ex As Exception

            bolErrOccoured = True
            AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

        Finally

            LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Void_Methods, bolErrOccoured)

        End Try

    End Sub

    ''' <summary>
    ''' Forwards an attach request straight to m_objFCommand. The control type and numbers are not
    ''' checked locally, so all validation is left to that object.
    ''' </summary>
    Public Sub AttachTool(ByVal intToolNo As Integer, ByVal intTarget As Integer, ByVal enToolLocation As ToolLocationEnum)

        ' The lock is held through the sleep, so the next method waiting on m_objBaseLock starts
        ' at least m_intWaitTime after this call succeeds.
        SyncLock m_objBaseLock  'Support increased thread safety

            ' Base code 0, unlike the numbered codes of the first group, so failures here are told
            ' apart by the method name and not by the code.
            Dim intErrCodeIn As Integer = 0
            ' GetCurrentMethod().ToString() gives the signature, for example "Void
            ' AttachTool(Int32, Int32, ToolLocationEnum)", so the two RegisterTool overloads log
            ' under different names.
            Dim strFncName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()
            Dim strErrMsg As String = ""
            Dim strFncStackInfo As String = ""
            Dim strStackInfo As String = ""
            Dim strAddInfo As String = ""
            Dim bolErrOccoured As Boolean = False

            Dim intLocation As Integer = enToolLocation

            Try

                strStackInfo &= "("
                strStackInfo &= String.Format("intToolNo {0}", intToolNo.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("intTarget {0}", intTarget.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enToolLocation {0}", enToolLocation.ToString())
                strStackInfo &= ") - "
                strFncStackInfo = String.Format("{0}-{1}", strFncName, strStackInfo)
                '
                ' Attach the Tool.
                '
                m_objFCommand.AttachTool(intToolNo, intTarget, enToolLocation)
                '
                ' Wait for next.
                '
                System.Threading.Thread.Sleep(m_intWaitTime)

            Catch ex As Exception

                ' If AttachTool throws, control jumps here past the Sleep, so a failed call
                ' releases the lock without waiting.
                bolErrOccoured = True
                AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

            Finally

                LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Void_Methods, bolErrOccoured)

            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Deletes a tool by number through m_objFCommand, followed by the same wait-under-lock pattern
    ''' as AttachTool.
    ''' </summary>
    Public Sub DeleteTool(ByVal intToolNo As Integer)

        SyncLock m_objBaseLock  'Support increased thread safety

            Dim intErrCodeIn As Integer = 0
            Dim strFncName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()
            Dim strErrMsg As String = ""
            Dim strFncStackInfo As String = ""
            Dim strStackInfo As String = ""
            Dim strAddInfo As String = ""
            Dim bolErrOccoured As Boolean = False

            Try

                strStackInfo &= "("
                strStackInfo &= String.Format("intToolNo {0}", intToolNo.ToString())
                strStackInfo &= ") - "
                strFncStackInfo = String.Format("{0}-{1}", strFncName, strStackInfo)
                '
                ' Delete the Tool.
                '
                m_objFCommand.DeleteTool(intToolNo)
                '
                ' Wait for next.
                '
                System.Threading.Thread.Sleep(m_intWaitTime)

            Catch ex As Exception

                bolErrOccoured = True
                AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

            Finally

                LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Void_Methods, bolErrOccoured)

            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Full RegisterTool form: all nine arguments go unchanged to m_objFCommand.RegisterTool. The
    ''' enums are passed as they are, not through the GetToolKind and GetToolSize lookups used by
    ''' the pot methods.
    ''' </summary>
    Public Sub RegisterTool(ByVal intToolNo As Integer, ByVal intTargetNo As Integer, ByVal enEdgeNo As ToolEdgeEnum, ByVal enSettingToolKind As SettingToolKindEnum, ByVal enSettingToolSize As SettingToolSizeEnum, ByVal enSpindleAxis As BasicPositionSpindleEnum, ByVal enBaseCuttingPositionSetting As BaseCuttingPositionSettingEnum, ByVal dblAngle As Double, ByVal enToolLocation As ToolLocationEnum)

        SyncLock m_objBaseLock  'Support increased thread safety

            Dim intErrCodeIn As Integer = 0
            Dim strFncName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()
            Dim strErrMsg As String = ""
            Dim strFncStackInfo As String = ""
            Dim strStackInfo As String = ""
            Dim strAddInfo As String = ""
            Dim bolErrOccoured As Boolean = False

            Dim intToolKind As Integer = enSettingToolKind
            Dim intToolSize As Integer = enSettingToolSize
            Dim intSpindleAxis As Integer = enSpindleAxis
            Dim intBaseCuttingPositionSetting As Integer = enBaseCuttingPositionSetting
            Dim intEdgeNo As Integer = enEdgeNo

            Try

                strStackInfo &= "("
                strStackInfo &= String.Format("intToolNo {0}", intToolNo.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enEdgeNo {0}", enEdgeNo.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enSettingToolKind {0}", enSettingToolKind.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enSettingToolSize {0}", enSettingToolSize.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enSpindleAxis {0}", enSpindleAxis.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("dblAngle {0}", dblAngle.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enToolLocation {0}", enToolLocation.ToString())
                strStackInfo &= ") - "
                strFncStackInfo = String.Format("{0}-{1}", strFncName, strStackInfo)
                '
                ' Register the Tool.
                '
                m_objFCommand.RegisterTool(intToolNo, intTargetNo, enEdgeNo, enSettingToolKind, enSettingToolSize, enSpindleAxis, enBaseCuttingPositionSetting, dblAngle, enToolLocation)
                '
                ' Wait for next.
                '
                System.Threading.Thread.Sleep(m_intWaitTime)

            Catch ex As Exception

                bolErrOccoured = True
                AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

            Finally

                LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Void_Methods, bolErrOccoured)

            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Short form of RegisterTool: it calls the same m_objFCommand method with ToolEdgeEnum.None,
    ''' SettingToolSizeEnum.Standard, BaseCuttingPositionSettingEnum.None and angle 0 filled in for
    ''' the arguments it does not take.
    ''' </summary>
    Public Sub RegisterTool(ByVal intToolNo As Integer, ByVal intTargetNo As Integer, ByVal enSettingToolKind As SettingToolKindEnum, ByVal enSpindleAxis As BasicPositionSpindleEnum, ByVal enToolLocation As ToolLocationEnum)

        SyncLock m_objBaseLock  'Support increased thread safety

            Dim intErrCodeIn As Integer = 0
            Dim strFncName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()
            Dim strErrMsg As String = ""
            Dim strFncStackInfo As String = ""
            Dim strStackInfo As String = ""
            Dim strAddInfo As String = ""
            Dim bolErrOccoured As Boolean = False

            Dim intToolKind As Integer = enSettingToolKind
            Dim intSpindleAxis As Integer = enSpindleAxis

            Try

                strStackInfo &= "("
                strStackInfo &= String.Format("intToolNo {0}", intToolNo.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enSettingToolKind {0}", enSettingToolKind.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enSpindleAxis {0}", enSpindleAxis.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enToolLocation {0}", enToolLocation.ToString())
                strStackInfo &= ") - "
                strFncStackInfo = String.Format("{0}-{1}", strFncName, strStackInfo)
                '
                ' Register the Tool.
                '
                m_objFCommand.RegisterTool(intToolNo, intTargetNo, ToolEdgeEnum.None, enSettingToolKind, SettingToolSizeEnum.Standard, enSpindleAxis, BaseCuttingPositionSettingEnum.None, 0, enToolLocation)
                '
                ' Wait for next.
                '
                System.Threading.Thread.Sleep(m_intWaitTime)

            Catch ex As Exception

                bolErrOccoured = True
                AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

            Finally

                LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Void_Methods, bolErrOccoured)

            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Detach takes no tool number: the tool is identified by target and location alone, and the
    ''' wait follows the same pattern as AttachTool.
    ''' </summary>
    Public Sub DetachTool(ByVal intTarget As Integer, ByVal enToolLocation As ToolLocationEnum)

        SyncLock m_objBaseLock  'Support increased thread safety

            Dim intErrCodeIn As Integer = 0
            Dim strFncName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()
            Dim strErrMsg As String = ""
            Dim strFncStackInfo As String = ""
            Dim strStackInfo As String = ""
            Dim strAddInfo As String = ""
            Dim bolErrOccoured As Boolean = False

            Try

                strStackInfo &= "("
                strStackInfo &= String.Format("intTarget {0}", intTarget.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enToolLocation {0}", enToolLocation.ToString())
                strStackInfo &= ") - "
                strFncStackInfo = String.Format("{0}-{1}", strFncName, strStackInfo)
                '
                ' Detach the Tool.
                '
                m_objFCommand.DetachTool(intTarget, enToolLocation)
                '
                ' Wait for next.
                '
                System.Threading.Thread.Sleep(m_intWaitTime)

            Catch ex As Exception

                bolErrOccoured = True
                AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

            Finally

                LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Void_Methods, bolErrOccoured)

            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Registers one edge of an existing tool number, with spindle axis, base cutting-position
    ''' setting and angle. The call then waits m_intWaitTime under m_objBaseLock.
    ''' </summary>
    Public Sub RegisterToolEdge(ByVal intToolNo As Integer, ByVal enEdgeNo As ToolEdgeEnum, ByVal enSpindleAxis As BasicPositionSpindleEnum, ByVal enBaseCuttingPositionSetting As BaseCuttingPositionSettingEnum, ByVal dblAngle As Double)

        SyncLock m_objBaseLock  'Support increased thread safety

            Dim intErrCodeIn As Integer = 0
            Dim strFncName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()
            Dim strErrMsg As String = ""
            Dim strFncStackInfo As String = ""
            Dim strStackInfo As String = ""
            Dim strAddInfo As String = ""
            Dim bolErrOccoured As Boolean = False

            Dim intSpindleAxis As Integer = enSpindleAxis
            Dim intBaseCuttingPositionSetting As Integer = enBaseCuttingPositionSetting
            Dim intEdgeNo As Integer = enEdgeNo

            Try

                strStackInfo &= "("
                strStackInfo &= String.Format("intToolNo {0}", intToolNo.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enEdgeNo {0}", enEdgeNo.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enSpindleAxis {0}", enSpindleAxis.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enBaseCuttingPositionSetting {0}", enBaseCuttingPositionSetting.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("dblAngle {0}", dblAngle.ToString())
                strStackInfo &= ") - "
                strFncStackInfo = String.Format("{0}-{1}", strFncName, strStackInfo)
                '
                ' Register the Tool Edge.
                '
                m_objFCommand.RegisterToolEdge(intToolNo, enEdgeNo, enSpindleAxis, enBaseCuttingPositionSetting, dblAngle)
                '
                ' Wait for next.
                '
                System.Threading.Thread.Sleep(m_intWaitTime)

            Catch ex As Exception

                bolErrOccoured = True
                AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

            Finally

                LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Void_Methods, bolErrOccoured)

            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Like RegisterToolEdge, but it also names a cutting position within the edge. All arguments
    ''' are forwarded unchanged to m_objFCommand.
    ''' </summary>
    Public Sub RegisterToolCuttingPosition(ByVal intToolNo As Integer, ByVal enEdgeNo As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum, ByVal enSpindleAxis As BasicPositionSpindleEnum, ByVal enBaseCuttingPositionSetting As BaseCuttingPositionSettingEnum, ByVal dblAngle As Double)

        SyncLock m_objBaseLock  'Support increased thread safety

            Dim intErrCodeIn As Integer = 0
            Dim strFncName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()
            Dim strErrMsg As String = ""
            Dim strFncStackInfo As String = ""
            Dim strStackInfo As String = ""
            Dim strAddInfo As String = ""
            Dim bolErrOccoured As Boolean = False

            Dim intSpindleAxis As Integer = enSpindleAxis
            Dim intBaseCuttingPositionSetting As Integer = enBaseCuttingPositionSetting
            Dim intToolCuttingPosition As Integer = enToolCuttingPosition
            Dim intEdgeNo As Integer = enEdgeNo

            Try

                strStackInfo &= "("
                strStackInfo &= String.Format("intToolNo {0}", intToolNo.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enEdgeNo {0}", enEdgeNo.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enToolCuttingPosition {0}", enToolCuttingPosition.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enSpindleAxis {0}", enSpindleAxis.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enBaseCuttingPositionSetting {0}", enBaseCuttingPositionSetting.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("dblAngle {0}", dblAngle.ToString())
                strStackInfo &= ") - "
                strFncStackInfo = String.Format("{0}-{1}", strFncName, strStackInfo)
                '
                ' Register the Tool Cutting Position.
                '
                m_objFCommand.RegisterToolCuttingPosition(intToolNo, enEdgeNo, enToolCuttingPosition, enSpindleAxis, enBaseCuttingPositionSetting, dblAngle)
                '
                ' Wait for next.
                '
                System.Threading.Thread.Sleep(m_intWaitTime)

            Catch ex As Exception

                bolErrOccoured = True
                AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

            Finally

                LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Void_Methods, bolErrOccoured)

            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Removes one edge of a tool through m_objFCommand. As in the other methods of this group, the
    ''' sleep runs only after a successful call.
    ''' </summary>
    Public Sub DeleteToolEdge(ByVal intToolNo As Integer, ByVal enToolEdge As ToolEdgeEnum)

        SyncLock m_objBaseLock  'Support increased thread safety

            Dim intErrCodeIn As Integer = 0
            Dim strFncName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()
            Dim strFncStackInfo As String = ""
            Dim strStackInfo As String = ""
            Dim bolErrOccoured As Boolean = False
            Dim bolErrOccouredonRetry As Boolean = False

            Try

                strStackInfo &= "("
                strStackInfo &= String.Format("intToolNo {0}", intToolNo.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enToolEdge {0}", enToolEdge.ToString())
                strStackInfo &= ") - "
                strFncStackInfo = String.Format("{0}-{1}", strFncName, strStackInfo)
                '
                ' Delete the Tool Edge.
                '
                m_objFCommand.DeleteToolEdge(intToolNo, enToolEdge)
                '
                ' Wait for next.
                '
                System.Threading.Thread.Sleep(m_intWaitTime)

            Catch ex As Exception

                bolErrOccoured = True
                AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

            Finally

                LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Void_Methods, bolErrOccoured)

            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Removes one cutting position, identified by tool number, edge and position, then waits
    ''' m_intWaitTime while still holding m_objBaseLock.
    ''' </summary>
    Public Sub DeleteToolCuttingPosition(ByVal intToolNo As Integer, ByVal enToolEdge As ToolEdgeEnum, ByVal enToolCuttingPosition As ToolCuttingPositionEnum)

        SyncLock m_objBaseLock  'Support increased thread safety

            Dim intErrCodeIn As Integer = 0
            Dim strFncName As String = System.Reflection.MethodBase.GetCurrentMethod().ToString()
            Dim strFncStackInfo As String = ""
            Dim strStackInfo As String = ""
            Dim bolErrOccoured As Boolean = False
            Dim bolErrOccouredonRetry As Boolean = False

            Dim intToolCuttingPosition As Integer = enToolCuttingPosition

            Try

                strStackInfo &= "("
                strStackInfo &= String.Format("intToolNo {0}", intToolNo.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enToolEdge {0}", enToolEdge.ToString())
                strStackInfo &= ", "
                strStackInfo &= String.Format("enToolCuttingPosition {0}", enToolCuttingPosition.ToString())
                strStackInfo &= ") - "
                strFncStackInfo = String.Format("{0}-{1}", strFncName, strStackInfo)
                '
                ' Delete the Tool Cutting Position.
                '
                m_objFCommand.DeleteToolCuttingPosition(intToolNo, enToolEdge, enToolCuttingPosition)
                '
                ' Wait for next.
                '
                System.Threading.Thread.Sleep(m_intWaitTime)

            Catch ex As Exception

                ' Failures are reported with base code 0, and the method signature from reflection
                ' is the only thing that distinguishes them in the log.
                bolErrOccoured = True
                AllExceptionHandler(strFncName, strStackInfo, ex, intErrCodeIn)

            Finally

                LogMessage(strFncName, strStackInfo, ApiLog.loggingRequestType.Void_Methods, bolErrOccoured)

            End Try
        End SyncLock
    End Sub

End Class
End Namespace
