' Exposes machine-level controller state through the shared CBase.m_objApi object: alarm text,
' operation and execution modes, panel switches, NC status bits, hour meters, the unit display
' value and the NC reset flag. Every public call takes the shared CBase.m_objBaseLock and builds a
' log prefix from the method name, its arguments and the subsystem. It then calls one m_objApi
' accessor by major index, passes the status to CheckErrorCode, maps the raw value to an
' enumeration, and in Finally hands the outcome to LogMessage. Init opens each controller
' subsystem while CBase.m_blnInitialized is False, records their statuses in
' CBase.m_intValidatedSubSystem and sets the common variable limit through CheckOptions. New
' instances target the NC_AL subsystem.
Imports Lorvelio.CGDATAPI.Enumerations

Namespace DataAPI
''' <summary>
''' Machine
''' </summary>
Public Class CMachine
    Inherits CBase

#Region "Constructor/Destructor"
    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        ' Both constructors pass the same class id and name to CBase; this one supplies no logging
        ' name.
        MyBase.New(CMACHINE_CLASS_ID, "CMachine")
        ' The enumeration value is kept for log text, where Enum.GetName prints it by name, while
        ' m_nSubSystem below is the value handed to the m_objApi calls that target this instance's
        ' subsystem.
        Me.m_intCurrentSubSystem = SubSystemEnum.NC_AL
        ' CBase.GetSubSystem converts the enumeration into the value the API calls take; both
        ' fields must describe the same subsystem, or logs will name a different one from the one
        ' queried.
        Me.m_nSubSystem = CBase.GetSubSystem(SubSystemEnum.NC_AL)
    End Sub
    ''' <summary>
    ''' Same setup as the parameterless constructor, plus a logging name forwarded to CBase.
    ''' </summary>
    Public Sub New(ByVal strLoggingName As String)
        ' --- Base Class
        MyBase.New(CMACHINE_CLASS_ID, "CMachine", strLoggingName)                              ' Base Class Constructor
        ' Kept in step with the line below, as in the first constructor; retargeting an instance
        ' means changing both assignments.
        Me.m_intCurrentSubSystem = SubSystemEnum.NC_AL
        Me.m_nSubSystem = CBase.GetSubSystem(SubSystemEnum.NC_AL)
    End Sub
#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Close
    ''' </summary>
    ''' <remarks>Same as Shutdown()</remarks>
    Public Sub Close()
        ' Close only delegates, so any cleanup work belongs in ShutDown.
        Me.ShutDown()
    End Sub
    ''' <summary>
    ''' Get Current Alarm Message
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks>
    ''' Target Application:All
    ''' Pre Validation:None
    ''' </remarks>
    Public Function GetCurrentAlarmMessage() As String
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                 ' API Status
            ' strException collects the argument list and subsystem, for example "() - Subsystem
            ' NC_AL", and is passed as the context text to both AllExceptionHandler and
            ' LogMessage.
            Dim strException As String = ""
            Dim bException As Boolean
            ' Becomes the method name followed by strException, the text handed to CheckErrorCode
            ' so its messages carry the call context.
            Dim strEnterLog As String = ""
            Dim strExitLog As String = ""
            Dim strExitLog1 As String = ""
            Dim strMethodName As String = "GetCurrentAlarmMessage"          ' Method Name
            ' Starts empty so that, when the API read fails, the method still returns and logs an
            ' empty string rather than Nothing.
            Dim strReturn As String = ""

            ' The whole body runs under the shared lock, so this read cannot interleave with any
            ' other call that locks m_objBaseLock, whichever instance makes it.
            Try
                ' --- Enter Log
                strException &= "("
                strException &= ") - "
                ' Enum.GetName turns the stored enumeration into its name for the log; several
                ' readers further down print m_nSubSystem instead, which shows the converted API
                ' value.
                strException &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                ' --- Set Method Name
                strEnterLog = String.Format("{0}{1}", strMethodName, strException)
                ' --- API
                nStatus = CBase.m_objApi.GetByString(CURRENT_ALARM_MESSAGE_MAJOR_INDEX, 0, 0, 0, strReturn, Me.m_nSubSystem)
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Return Log
                strExitLog &= String.Format("Return: {0} ", strReturn)
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog, LoggingLevelEnum.logGet, bException)
            End Try
            ' The return comes after Finally has logged the result; if AllExceptionHandler returns
            ' normally after an error, strReturn holds whatever the API left in it, initially
            ' empty.
            Return strReturn
        End SyncLock
    End Function

    ''' <summary>
    ''' Get Operation Mode
    ''' </summary>
    ''' <returns>OperationModeEnum</returns>
    ''' <remarks>
    ''' Target Application: C Level
    ''' Pre Validation: None
    ''' </remarks>
    Public Function GetOperationMode() As OperationModeEnum
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                ' API Status
            ' Same log-building scheme as GetCurrentAlarmMessage, but the subsystem is printed
            ' from m_nSubSystem, the API value, not the enumeration name.
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strExitLog As String = ""
            Dim strExitLog1 As String = ""
            Dim strMethodName As String = "GetOperationMode"                    ' Method Name

            ' SByte because GetByte fills a signed byte; a raw controller byte of 0x80 (128)
            ' therefore arrives as -128, which is why the Auto case compares against -&H80.
            Dim nReturn As SByte = 0 ' Return Data

            ' The result is assigned through the function name inside the Select so that Finally
            ' can read and log it; if an exception is handled instead, the function keeps the
            ' enumeration's default value.
            Try

                ' --- Enter Log
                strException &= "("
                strException &= ") - "
                strException &= String.Format("Subsystem {0}", m_nSubSystem)
                ' --- Set Method Name
                strEnterLog = strMethodName & strException
                ' --- API
                nStatus = CBase.m_objApi.GetByte(NC_STATUS_OPERATION_MODE_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
                ' Exactly three values are accepted: 0x20 gives Manual, 0x40 gives MDI and 0x80
                ' (read as -128) gives Auto; any other byte, including zero or a combination such
                ' as 0x60, goes to ThrowNE with the value in the message.
                Select Case nReturn
                    Case &H20
                        GetOperationMode = OperationModeEnum.Manual
                    Case &H40
                        GetOperationMode = OperationModeEnum.MDI
                    ' -&H80 evaluates to -128, the signed reading of byte 0x80; a plain &H80 (128)
                    ' could never equal an SByte.
                    Case -&H80
                        GetOperationMode = OperationModeEnum.Auto
                    Case Else
                        ' The message shows the signed value, so a raw byte 0x90 (144) appears as
                        ' -112.
                        Me.ThrowNE(strEnterLog, String.Format("Invalid operation mode: {0}", nReturn))
                End Select

            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Return Log
                strExitLog &= String.Format("Return: {0}", GetOperationMode)
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog, LoggingLevelEnum.logGet, bException)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' Get Execution Mode
    ''' </summary>
    ''' <returns>ExecutionModeEnum</returns>
    ''' <remarks>
    ''' Target Application: C Level
    ''' Pre Validation: None
    ''' </remarks>
    Public Function GetExecutionMode() As ExecutionModeEnum
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                ' API Status
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strExitLog As String = ""
            Dim strExitLog1 As String = ""
            Dim strMethodName As String = "GetExecutionMode"                    ' Method Name

            ' Only 0 and 1 are mapped, so the signed type does not change which raw bytes are
            ' accepted here.
            Dim nReturn As SByte = 0 ' Return Data

            Try

                ' --- Enter Log
                strException &= "("
                strException &= ") - "
                ' Logs m_nSubSystem, the API form of the subsystem, like GetOperationMode.
                strException &= String.Format("Subsystem {0}", m_nSubSystem)
                ' --- Set Method Name
                strEnterLog = strMethodName & strException
                ' --- API
                nStatus = CBase.m_objApi.GetByte(NC_STATUS_EXECUTION_MODE_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
                ' Zero means NotRun and one means Running; any other value, such as 2, goes to
                ' ThrowNE rather than being mapped.
                Select Case nReturn
                    Case 0
                        GetExecutionMode = ExecutionModeEnum.NotRun
                    Case 1
                        GetExecutionMode = ExecutionModeEnum.Running
                    Case Else
                        Me.ThrowNE(strEnterLog, String.Format("Invalid execution mode: {0}", nReturn))
                End Select

            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Return Log
                strExitLog &= String.Format("Return: {0} ", GetExecutionMode)
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog, LoggingLevelEnum.logGet, bException)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' Reads the single block panel switch for this instance's subsystem and maps it to ON or OFF;
    ''' here ON is the high bit, unlike GetMachineLockState and GetDryRunState, where ON is 1.
    ''' </summary>
    Public Function GetSingleBlockState() As OnOffStateEnum
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                ' API Status
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strExitLog As String = ""
            Dim strExitLog1 As String = ""
            Dim strMethodName As String = "GetSingleBlockState"                    ' Method Name

            Dim nReturn As SByte = 0 ' Return Data

            Try

                ' --- Enter Log
                strException &= "("
                strException &= ") - "
                ' Same prefix as the other byte readers, printing m_nSubSystem.
                strException &= String.Format("Subsystem {0}", m_nSubSystem)
                ' --- Set Method Name
                strEnterLog = strMethodName & strException
                ' --- API
                nStatus = CBase.m_objApi.GetByte(NC_PANEL_SINGLE_BLOCK_STATE_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
                ' Zero is OFF and byte 0x80, read as -128, is ON; a value of 1 is not treated as
                ' ON but goes to ThrowNE, so this mapping differs from the machine lock and dry
                ' run readers.
                Select Case nReturn
                    Case 0
                        GetSingleBlockState = OnOffStateEnum.OFF
                    Case -&H80
                        GetSingleBlockState = OnOffStateEnum.ON
                    Case Else
                        Me.ThrowNE(strEnterLog, String.Format("Invalid single block state: {0}", nReturn))
                End Select

            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Return Log
                strExitLog &= String.Format("Return: {0} ", GetSingleBlockState)
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog, LoggingLevelEnum.logGet, bException)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' Reads the machine lock panel state with GetByte for the instance's subsystem; unlike single
    ''' block, ON is the value 1.
    ''' </summary>
    Public Function GetMachineLockState() As OnOffStateEnum
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                ' API Status
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strExitLog As String = ""
            Dim strExitLog1 As String = ""
            Dim strMethodName As String = "GetMachineLockState"                    ' Method Name

            Dim nReturn As SByte = 0 ' Return Data

            Try

                ' --- Enter Log
                strException &= "("
                strException &= ") - "
                strException &= String.Format("Subsystem {0}", m_nSubSystem)
                ' --- Set Method Name
                strEnterLog = strMethodName & strException
                ' --- API
                nStatus = CBase.m_objApi.GetByte(NC_PANEL_MACHINE_LOCK_STATE_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
                ' 0 maps to OFF and 1 to ON; a byte of 0x80, read as -128, is rejected through
                ' ThrowNE.
                Select Case nReturn
                    Case 0
                        GetMachineLockState = OnOffStateEnum.OFF
                    Case 1
                        GetMachineLockState = OnOffStateEnum.ON
                    Case Else
                        Me.ThrowNE(strEnterLog, String.Format("Invalid machine lock state: {0}", nReturn))
                End Select

            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Return Log
                strExitLog &= String.Format("Return: {0} ", GetMachineLockState)
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog, LoggingLevelEnum.logGet, bException)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' Follows GetMachineLockState for the dry run panel index: 0 is OFF, 1 is ON, anything else
    ''' goes to ThrowNE.
    ''' </summary>
    Public Function GetDryRunState() As OnOffStateEnum
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                ' API Status
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strExitLog As String = ""
            Dim strExitLog1 As String = ""
            Dim strMethodName As String = "GetDryRunState"                    ' Method Name

            Dim nReturn As SByte = 0 ' Return Data

            Try

                ' --- Enter Log
                strException &= "("
                strException &= ") - "
                strException &= String.Format("Subsystem {0}", m_nSubSystem)
                ' --- Set Method Name
                strEnterLog = strMethodName & strException
                ' --- API
                nStatus = CBase.m_objApi.GetByte(NC_PANEL_DRY_RUN_STATE_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
                ' Same two accepted values as the machine lock reader; keep both in step if the
                ' encoding changes.
                Select Case nReturn
                    Case 0
                        GetDryRunState = OnOffStateEnum.OFF
                    Case 1
                        GetDryRunState = OnOffStateEnum.ON
                    Case Else
                        Me.ThrowNE(strEnterLog, String.Format("Invalid dry run state: {0}", nReturn))
                End Select

            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Return Log
                strExitLog &= String.Format("Return: {0} ", GetDryRunState)
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog, LoggingLevelEnum.logGet, bException)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' Reads one bit of the current NC status data; the caller's NCStatusEnum value is not looked
    ''' up in a table but used directly as the bit position.
    ''' </summary>
    Public Function GetNCStatus(ByVal enNCStatus As NCStatusEnum) As OnOffStateEnum
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                ' API Status
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strExitLog As String = ""
            Dim strExitLog1 As String = ""
            Dim strMethodName As String = "GetNCStatus"                    ' Method Name

            Dim nReturn As SByte = 0 ' Return Data
            ' Implicit conversion of the enumeration to Short; a member whose value is 3 makes
            ' GetBit read position 3, passed in the third argument, the slot CheckOptions fills
            ' with a minor index.
            Dim nBitPosition As Short = enNCStatus

            Try

                ' --- Enter Log
                strException &= "("
                ' The numeric bit position, not the enumeration name, is written into the log
                ' prefix, e.g. "(enNCStatus 3) - Subsystem ...".
                strException &= String.Format("enNCStatus {0}", nBitPosition.ToString)
                strException &= ") - "
                strException &= String.Format("Subsystem {0}", m_nSubSystem)
                ' --- Set Method Name
                strEnterLog = strMethodName & strException
                ' --- API
                nStatus = CBase.m_objApi.GetBit(CURRENT_NC_STATUS_MAJOR_INDEX, 0, nBitPosition, nReturn, Me.m_nSubSystem)
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
                ' A bit read should yield 0 or 1; any other value goes to ThrowNE with the value
                ' in the message.
                Select Case nReturn
                    Case 0
                        GetNCStatus = OnOffStateEnum.OFF
                    Case 1
                        GetNCStatus = OnOffStateEnum.ON
                    Case Else
                        Me.ThrowNE(strEnterLog, String.Format("Invalid return data: {0}", nReturn))
                End Select

            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Return Log
                strExitLog &= String.Format("Return: {0} ", GetNCStatus)
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog, LoggingLevelEnum.logGet, bException)
            End Try
        End SyncLock
    End Function
    ''' <summary>
    ''' Get Hour Meter (Cutting Time)
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks>
    ''' Target Application:All
    ''' Pre Validation:None
    ''' </remarks>
    Public Function GetCuttingTime() As String
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                 ' API Status
            ' Follows GetCurrentAlarmMessage step for step, but reads the MACHINE_CUTTING_TIME
            ' index as a string.
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strExitLog As String = ""
            Dim strExitLog1 As String = ""
            Dim strMethodName As String = "GetCuttingTime"          ' Method Name
            ' Empty start, so a failed read returns and logs an empty string.
            Dim strReturn As String = ""

            Try
                ' --- Enter Log
                strException &= "("
                strException &= ") - "
                strException &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                ' --- Set Method Name
                strEnterLog = String.Format("{0}{1}", strMethodName, strException)
                ' --- API
                nStatus = CBase.m_objApi.GetByString(MACHINE_CUTTING_TIME, 0, 0, 0, strReturn, Me.m_nSubSystem)
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Return Log
                strExitLog &= String.Format("Return: {0} ", strReturn)
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog, LoggingLevelEnum.logGet, bException)
            End Try
            ' Returned after Finally has already logged the value.
            Return strReturn
        End SyncLock
    End Function
    ''' <summary>
    ''' Get Hour Meter Count: Specified Count
    ''' </summary>
    ''' <returns>int</returns>
    ''' <remarks>
    ''' Target Application: Specific Application Level
    ''' Pre Validation: None
    ''' </remarks>
    Public Function GetHourMeterCount(ByVal enValue As HourMeterEnum) As Integer
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                ' API Status
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strEnterLog1 As String = ""
            Dim strExitLog As String = ""
            Dim strMethodName As String = "GetHourMeterCount"                    ' Method Name

            Dim nReturn As Integer = 0
            ' The enumeration is converted to Integer and the Select below works on that number: 0
            ' power-on time, 1 NC running time, 2 spindle revolution time, 3 grinding time, 4
            ' dressing time.
            Dim nHourMeter As Integer = enValue

            Try
                ' --- Enter Log
                strException &= "("
                strException &= String.Format("enValue {0}", nHourMeter.ToString)
                strException &= ") - "
                strException &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                ' --- Set Method Name
                strEnterLog = String.Format("{0}{1}", strMethodName, strException)
                ' Each accepted value picks a different COUNT index and reads it with GetInt into
                ' nReturn; for example enValue 3 reads the grinding time count. Any other value
                ' builds an "Invalid hour meter type" message and calls ThrowNE.
                Select Case nHourMeter
                    Case 0
                        nStatus = CBase.m_objApi.GetInt(MACHINE_HOUR_METER_POWER_ON_TIME_COUNT_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                    Case 1
                        nStatus = CBase.m_objApi.GetInt(MACHINE_HOUR_METER_NC_RUNNING_TIME_COUNT_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                    Case 2
                        nStatus = CBase.m_objApi.GetInt(MACHINE_HOUR_METER_SPINDLE_REVOLUTION_TIME_COUNT_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                    Case 3
                        nStatus = CBase.m_objApi.GetInt(MACHINE_HOUR_METER_GRINDING_TIME_COUNT_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                    Case 4
                        nStatus = CBase.m_objApi.GetInt(MACHINE_HOUR_METER_DRESSING_TIME_COUNT_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                    ' No API call is made in this branch, so nStatus keeps its zero default when
                    ' CheckErrorCode runs after the Select.
                    Case Else
                        strEnterLog1 = String.Format("Invalid hour meter type: {0}", nHourMeter.ToString)
                        Me.ThrowNE(strEnterLog, strEnterLog1)
                End Select
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Return Log
                strExitLog &= String.Format("Return: {0} ", nReturn)
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog, LoggingLevelEnum.logGet, bException)
            End Try
            ' A rejected meter type or failed read returns the initial 0.
            Return nReturn
        End SyncLock
    End Function
    ''' <summary>
    ''' Get Hour Meter Set: Specified Count
    ''' </summary>
    ''' <returns>int</returns>
    ''' <remarks>
    ''' Target Application: Specific Application Level
    ''' Pre Validation: None
    ''' </remarks>
    Public Function GetHourMeterSet(ByVal enValue As HourMeterEnum) As Integer
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                ' API Status
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strEnterLog1 As String = ""
            Dim strExitLog As String = ""
            Dim strMethodName As String = "GetHourMeterSet"                    ' Method Name

            Dim nReturn As Integer = 0
            ' Uses the same 0 to 4 numbering as GetHourMeterCount, but every case selects the SET
            ' index for that meter rather than the COUNT index.
            Dim nHourMeter As Integer = enValue

            Try
                ' --- Enter Log
                strException &= "("
                strException &= String.Format("enValue {0}", nHourMeter.ToString)
                strException &= ") - "
                strException &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                ' --- Set Method Name
                strEnterLog = String.Format("{0}{1}", strMethodName, strException)
                ' For example enValue 1 reads MACHINE_HOUR_METER_NC_RUNNING_TIME_SET_MAJOR_INDEX;
                ' this choice of index is the only difference from the count reader.
                Select Case nHourMeter
                    Case 0
                        nStatus = CBase.m_objApi.GetInt(MACHINE_HOUR_METER_POWER_ON_TIME_SET_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                    Case 1
                        nStatus = CBase.m_objApi.GetInt(MACHINE_HOUR_METER_NC_RUNNING_TIME_SET_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                    Case 2
                        nStatus = CBase.m_objApi.GetInt(MACHINE_HOUR_METER_SPINDLE_REVOLUTION_TIME_SET_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                    Case 3
                        nStatus = CBase.m_objApi.GetInt(MACHINE_HOUR_METER_GRINDING_TIME_SET_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                    Case 4
                        nStatus = CBase.m_objApi.GetInt(MACHINE_HOUR_METER_DRESSING_TIME_SET_MAJOR_INDEX, 0, 0, nReturn, Me.m_nSubSystem)
                    Case Else
                        strEnterLog1 = String.Format("Invalid hour meter type: {0}", nHourMeter.ToString)
                        Me.ThrowNE(strEnterLog, strEnterLog1)
                End Select
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Return Log
                strExitLog &= String.Format("Return: {0} ", nReturn)
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog, LoggingLevelEnum.logGet, bException)
            End Try
            ' As in GetHourMeterCount, 0 comes back when the read is skipped or fails.
            Return nReturn
        End SyncLock
    End Function
    ''' <summary>
    ''' Get Operation Unit System Display
    ''' </summary>
    Public Function GetOperationUnitSystemDisplay() As Integer
        ' Unlike the mode and panel readers, this one returns the value as read, with no mapping
        ' to an enumeration and no range check.
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                ' API Status
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strExitLog As String = ""
            Dim strExitLog1 As String = ""
            Dim strMethodName As String = "GetOperationUnitSystemDisplay"                    ' Method Name

            ' Integer rather than the SByte used by the other GetByte callers, so the byte is
            ' returned widened as read.
            Dim nReturn As Integer = 0

            Try

                ' --- Enter Log
                strException &= "("
                strException &= ") - "
                ' The log names the instance's subsystem although the call below always reads from
                ' NC_COM.
                strException &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                ' --- Set Method Name
                strEnterLog = String.Format("{0}{1}", strMethodName, strException)
                ' --- API
                nStatus = CBase.m_objApi.GetByte(MACHINE_OPERATION_UNIT_SYSTEM_DISPLAY, 0, 0, nReturn, NC_COM)
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Return Log
                strExitLog &= String.Format("Return: {0} ", nReturn)
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog, LoggingLevelEnum.logGet, bException)
            End Try
            ' Returned after logging; 0 when the read failed before filling it.
            Return nReturn
        End SyncLock
    End Function
#End Region

#Region "Public Subroutines"
    ''' <summary>
    ''' initialize
    ''' </summary>
    ''' <remarks>
    ''' Target Application:All Level
    ''' Pre Validation:None
    ''' </remarks>
    Public Sub Init()
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short = 0                ' API Status
            ' Starts at 0 so that, if m_objApi.Init(NC_RUN) throws before assigning it, the inner
            ' handler takes the branch that calls ThrowAE.
            Dim strException As String = ""
            Dim strEnterLog As String = ""
            Dim strExitLog As String = ""
            Dim strEnterLog1 As String = ""
            Dim strMethodName As String = "Init"                    ' Method Name
            ' Set in the outer Catch so LogMessage records the call as failed.
            Dim bException As Boolean = False                       ' Exception Flag

            Dim oSpec As CSpec

            ' All subsystem opens run under the shared lock, so concurrent Init calls cannot both
            ' pass the m_blnInitialized test.
            Try
                ' --- Enter Log
                strException &= "("
                strException &= ") - "
                ' --- Set Method Name
                strEnterLog = String.Format("{0}{1}", strMethodName, strException)
                ' --- Only if not initialized yet
                If CBase.m_blnInitialized = False Then
                    ' NC_RUN is opened first in its own Try so its failure can be reported more
                    ' specifically: a status of -5 goes to ThrowSpecE with the specification
                    ' message, anything else to ThrowAE.
                    Try
                        ' --- API (NC_RUN/NC_COM/NC_PLC/NC_MACMAN/NC_LOADER_1/NC_RUN_1/NC_PANEL/NC_PANEL_1)
                        nStatus = CBase.m_objApi.Init(NC_RUN)
                        ' --- Check StatusCode
                        CheckErrorCode(nStatus, strEnterLog)
                        ' Recorded only after CheckErrorCode returns, so a failed NC_RUN open
                        ' leaves its entry in m_intValidatedSubSystem unchanged.
                        CBase.m_intValidatedSubSystem(SubSystemEnum.NC_RUN) = nStatus
                    Catch ex As Exception
                        ' nStatus still holds the value returned by Init(NC_RUN) when the
                        ' exception came from CheckErrorCode, so this test sees the controller's
                        ' own status code.
                        If nStatus = -5 Then
                            strEnterLog1 = String.Format("{0}", "API Specification is not enabled yet")
                            ' --- Throw Specification Error
                            Me.ThrowSpecE(strEnterLog, strEnterLog1)
                        Else
                            strEnterLog1 = String.Format("{0}", "NC is not running or core API cannot be supported by NC yet")
                            ' --- throw API Error
                            Me.ThrowAE(strEnterLog, strEnterLog1)
                        End If
                    End Try
                    ' PLC, COM and MACMAN are opened in turn and each status goes to
                    ' CheckErrorCode at once; an exception here skips every later step, including
                    ' setting m_blnInitialized, so the next Init starts the sequence again.
                    nStatus = CBase.m_objApi.Init(NC_PLC)
                    ' --- Check StatusCode
                    CheckErrorCode(nStatus, strEnterLog)

                    nStatus = CBase.m_objApi.Init(NC_COM)
                    ' --- Check StatusCode
                    CheckErrorCode(nStatus, strEnterLog)

                    nStatus = CBase.m_objApi.Init(NC_MACMAN)
                    ' --- Check StatusCode
                    CheckErrorCode(nStatus, strEnterLog)


                    ' The two loader subsystems are opened but their statuses are neither checked
                    ' nor recorded; nStatus is simply overwritten by the next call.
                    nStatus = CBase.m_objApi.Init(NC_LOADER_PANEL)
                    nStatus = CBase.m_objApi.Init(NC_LOADER_1)

                    ' Some dll does not contain NC_RUN_1 variable
                    nStatus = CBase.m_objApi.Init(NC_RUN_1)
                    ' From here on each status is stored in m_intValidatedSubSystem without
                    ' CheckErrorCode, so initialization completes even when one of these
                    ' subsystems does not open; the stored value is the only record of that
                    ' outcome.
                    CBase.m_intValidatedSubSystem(SubSystemEnum.NC_RUN_1) = nStatus

                    nStatus = CBase.m_objApi.Init(NC_PANEL)
                    CBase.m_intValidatedSubSystem(SubSystemEnum.NC_PANEL) = nStatus

                    nStatus = CBase.m_objApi.Init(NC_PANEL_1)
                    CBase.m_intValidatedSubSystem(SubSystemEnum.NC_PANEL_1) = nStatus

                    ' NC_AL, the subsystem every CMachine targets from construction, is opened and
                    ' recorded the same unchecked way.
                    nStatus = CBase.m_objApi.Init(NC_AL)
                    CBase.m_intValidatedSubSystem(SubSystemEnum.NC_AL) = nStatus

                    nStatus = CBase.m_objApi.Init(NC_AR)
                    CBase.m_intValidatedSubSystem(SubSystemEnum.NC_AR) = nStatus

                    ' Micron Option
                    oSpec = New CSpec
                    ' Reads the Micron option code from a new CSpec and passes it to
                    ' SetMicronOption; this and CheckOptions run after every subsystem open above,
                    ' still inside the lock.
                    Me.SetMicronOption(oSpec.GetSpecCode(SpecCategoryEnum.SpecOption, SpecSystemEnum.Micron))

                    ' CheckOptions
                    CheckOptions()

                    ' --- Flag the initialization as completed
                    CBase.m_blnInitialized = True
                End If
            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog, LoggingLevelEnum.logSet, bException)
            End Try
        End SyncLock
    End Sub
    ''' <summary>
    ''' Add Hour Meter Count
    ''' </summary>
    ''' <remarks>
    ''' Target Application: Specific Application Level
    ''' Pre Validation: None
    ''' </remarks>
    Public Sub AddHourMeterCount(ByVal enValue As HourMeterEnum, ByVal intValue As Integer)
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                ' API Status
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strEnterLog1 As String = ""
            ' Stays empty; these setters return nothing, so LogMessage receives an empty exit text
            ' at the logSet level.
            Dim strExitLog1 As String = ""
            Dim strMethodName As String = "AddHourMeterCount"                    ' Method Name

            ' ---- Local Declaration
            Dim nReturn As Integer = 0
            ' Same 0 to 4 meter numbering as the readers; the value picks a COUNT index, and
            ' intValue goes to AddInt rather than SetInt.
            Dim nHourMeter As Integer = enValue

            Try
                ' --- Enter Log
                strException &= "("
                ' Both arguments appear in the log prefix, e.g. "(enValue 2, intValue 30) -
                ' Subsystem NC_AL".
                strException &= String.Format("enValue {0}", nHourMeter.ToString)
                strException &= ", "
                strException &= String.Format("intValue {0}", intValue.ToString)
                strException &= ") - "
                strException &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                ' --- Set Method Name
                strEnterLog = String.Format("{0}{1}", strMethodName, strException)
                ' For example enValue 2 with intValue 30 sends 30 through AddInt at the spindle
                ' revolution time count index; an unknown enValue calls ThrowNE without contacting
                ' the API.
                Select Case nHourMeter
                    Case 0
                        nStatus = CBase.m_objApi.AddInt(MACHINE_HOUR_METER_POWER_ON_TIME_COUNT_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 1
                        nStatus = CBase.m_objApi.AddInt(MACHINE_HOUR_METER_NC_RUNNING_TIME_COUNT_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 2
                        nStatus = CBase.m_objApi.AddInt(MACHINE_HOUR_METER_SPINDLE_REVOLUTION_TIME_COUNT_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 3
                        nStatus = CBase.m_objApi.AddInt(MACHINE_HOUR_METER_GRINDING_TIME_COUNT_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 4
                        nStatus = CBase.m_objApi.AddInt(MACHINE_HOUR_METER_DRESSING_TIME_COUNT_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case Else
                        strEnterLog1 = String.Format("Invalid hour meter type: {0}", nHourMeter.ToString)
                        Me.ThrowNE(strEnterLog, strEnterLog1)
                End Select
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog1, LoggingLevelEnum.logSet, bException)
            End Try
        End SyncLock
    End Sub
    ''' <summary>
    ''' Set Hour Meter Count: Specified Count
    ''' </summary>
    ''' <remarks>
    ''' Target Application: Specific Application Level
    ''' Pre Validation: None
    ''' </remarks>
    Public Sub SetHourMeterCount(ByVal enValue As HourMeterEnum, ByVal intValue As Integer)
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                ' API Status
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strEnterLog1 As String = ""
            Dim strExitLog1 As String = ""
            Dim strMethodName As String = "SetHourMeterCount"                    ' Method Name

            ' ---- Local Declaration
            Dim nReturn As Integer = 0
            ' Same meter numbering and selection as AddHourMeterCount, but intValue is written
            ' with SetInt.
            Dim nHourMeter As Integer = enValue

            Try
                ' --- Enter Log
                strException &= "("
                strException &= String.Format("enValue {0}", nHourMeter.ToString)
                strException &= ", "
                strException &= String.Format("intValue {0}", intValue.ToString)
                strException &= ") - "
                strException &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                ' --- Set Method Name
                strEnterLog = String.Format("{0}{1}", strMethodName, strException)
                ' For example enValue 4 with intValue 120 passes 120 to SetInt at the dressing
                ' time count index; values outside 0 to 4 go to ThrowNE.
                Select Case nHourMeter
                    Case 0
                        nStatus = CBase.m_objApi.SetInt(MACHINE_HOUR_METER_POWER_ON_TIME_COUNT_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 1
                        nStatus = CBase.m_objApi.SetInt(MACHINE_HOUR_METER_NC_RUNNING_TIME_COUNT_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 2
                        nStatus = CBase.m_objApi.SetInt(MACHINE_HOUR_METER_SPINDLE_REVOLUTION_TIME_COUNT_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 3
                        nStatus = CBase.m_objApi.SetInt(MACHINE_HOUR_METER_GRINDING_TIME_COUNT_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 4
                        nStatus = CBase.m_objApi.SetInt(MACHINE_HOUR_METER_DRESSING_TIME_COUNT_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case Else
                        strEnterLog1 = String.Format("Invalid hour meter type: {0}", nHourMeter.ToString)
                        Me.ThrowNE(strEnterLog, strEnterLog1)
                End Select
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog1, LoggingLevelEnum.logSet, bException)
            End Try
        End SyncLock
    End Sub
    ''' <summary>
    ''' Add Hour Meter Set
    ''' </summary>
    ''' <remarks>
    ''' Target Application: Specific Application Level
    ''' Pre Validation: None
    ''' </remarks>
    Public Sub AddHourMeterSet(ByVal enValue As HourMeterEnum, ByVal intValue As Integer)
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                ' API Status
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strEnterLog1 As String = ""
            Dim strExitLog1 As String = ""
            Dim strMethodName As String = "AddHourMeterSet"                    ' Method Name

            ' ---- Local Declaration
            Dim nInstruction As Integer = enValue

            Try
                ' --- Enter Log
                strException &= "("
                strException &= String.Format("enValue {0}", nInstruction.ToString)
                strException &= ", "
                strException &= String.Format("intValue {0}", intValue.ToString)
                strException &= ") - "
                strException &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                ' --- Set Method Name
                strEnterLog = String.Format("{0}{1}", strMethodName, strException)
                ' Selects the SET indexes and uses AddInt; e.g. enValue 3 with intValue 10 passes
                ' 10 to AddInt at the grinding time set index.
                Select Case nInstruction

                    Case 0
                        nStatus = CBase.m_objApi.AddInt(MACHINE_HOUR_METER_POWER_ON_TIME_SET_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 1
                        nStatus = CBase.m_objApi.AddInt(MACHINE_HOUR_METER_NC_RUNNING_TIME_SET_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 2
                        nStatus = CBase.m_objApi.AddInt(MACHINE_HOUR_METER_SPINDLE_REVOLUTION_TIME_SET_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 3
                        nStatus = CBase.m_objApi.AddInt(MACHINE_HOUR_METER_GRINDING_TIME_SET_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 4
                        nStatus = CBase.m_objApi.AddInt(MACHINE_HOUR_METER_DRESSING_TIME_SET_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case Else
                        strEnterLog1 = String.Format("Invalid hour meter type: {0}", nInstruction.ToString)
                        Me.ThrowNE(strEnterLog, strEnterLog1)
                End Select
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog1, LoggingLevelEnum.logSet, bException)
            End Try
        End SyncLock
    End Sub
    ''' <summary>
    ''' Set Hour Meter Set
    ''' </summary>
    ''' <remarks>
    ''' Target Application: Specific Application Level
    ''' Pre Validation: None
    ''' </remarks>
    Public Sub SetHourMeterSet(ByVal enValue As HourMeterEnum, ByVal intValue As Integer)
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                ' API Status
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strEnterLog1 As String = ""
            Dim strExitLog1 As String = ""
            Dim strMethodName As String = "SetHourMeterSet"                    ' Method Name

            ' ---- Local Declaration
            Dim nInstruction As Integer = enValue

            Try
                ' --- Enter Log
                strException &= "("
                strException &= String.Format("enValue {0}", nInstruction.ToString)
                strException &= ", "
                strException &= String.Format("intValue {0}", intValue.ToString)
                strException &= ") - "
                strException &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                ' --- Set Method Name
                strEnterLog = String.Format("{0}{1}", strMethodName, strException)
                ' Selects the SET indexes and uses SetInt; e.g. enValue 0 with intValue 500 writes
                ' 500 to the power-on time set index.
                Select Case nInstruction

                    Case 0
                        nStatus = CBase.m_objApi.SetInt(MACHINE_HOUR_METER_POWER_ON_TIME_SET_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 1
                        nStatus = CBase.m_objApi.SetInt(MACHINE_HOUR_METER_NC_RUNNING_TIME_SET_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 2
                        nStatus = CBase.m_objApi.SetInt(MACHINE_HOUR_METER_SPINDLE_REVOLUTION_TIME_SET_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 3
                        nStatus = CBase.m_objApi.SetInt(MACHINE_HOUR_METER_GRINDING_TIME_SET_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case 4
                        nStatus = CBase.m_objApi.SetInt(MACHINE_HOUR_METER_DRESSING_TIME_SET_MAJOR_INDEX, 0, 0, intValue, Me.m_nSubSystem)
                    Case Else
                        strEnterLog1 = String.Format("Invalid hour meter type: {0}", nInstruction.ToString)
                        Me.ThrowNE(strEnterLog, strEnterLog1)
                End Select
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog1, LoggingLevelEnum.logSet, bException)
            End Try
        End SyncLock
    End Sub
#End Region

#Region "NC Reset"
    ''' <summary>
    ''' Reads the NC reset flag from NC_COM whatever the instance's subsystem, mapping 0 to OFF and
    ''' byte 0x80 to ON.
    ''' </summary>
    Public Function GetNCReset() As Lorvelio.CGDATAPI.Enumerations.OnOffStateEnum
        ' ---- Declaration
        SyncLock (CBase.m_objBaseLock)
            ' --- Error Handling
            Dim nStatus As Short                ' API Status
            Dim strException As String = ""
            Dim bException As Boolean
            Dim strEnterLog As String = ""
            Dim strExitLog As String = ""
            Dim strExitLog1 As String = ""
            Dim strMethodName As String = "GetNCReset"                    ' Method Name

            Dim nReturn As SByte = 0 ' Return Data

            Try

                ' --- Enter Log
                strException &= "("
                strException &= ") - "
                ' The log prints m_nSubSystem although the read below targets NC_COM.
                strException &= String.Format("Subsystem {0}", m_nSubSystem)
                ' --- Set Method Name
                strEnterLog = strMethodName & strException
                ' --- API
                nStatus = CBase.m_objApi.GetByte(NC_RESET_MAJOR_INDEX, 0, 0, nReturn, NC_COM)
                ' --- Check StatusCode
                CheckErrorCode(nStatus, strEnterLog)
                ' As with single block, ON is the high bit read as -128; a value of 1 is not ON
                ' and goes to ThrowNE.
                Select Case nReturn
                    Case 0
                        GetNCReset = OnOffStateEnum.OFF
                    Case -&H80
                        GetNCReset = OnOffStateEnum.ON
                    Case Else
                        Me.ThrowNE(strEnterLog, String.Format("Invalid NC Reset state: {0}", nReturn))
                End Select

            Catch e As Exception
                ' --- Set Exception Flag
                bException = True
                ' --- Exception
                Me.AllExceptionHandler(strMethodName, strException, e)
            Finally
                ' --- Return Log
                strExitLog &= String.Format("Return: {0} ", GetNCReset)
                ' --- Set Logging
                Me.LogMessage(strMethodName, strException, strExitLog, LoggingLevelEnum.logGet, bException)
            End Try
        End SyncLock
    End Function
#End Region

#Region "Private Subroutine"
    ''' <summary>
    ''' Sets CBase.m_intMaxCommonVarialbeCount from one option bit read on NC_COM: a bit of 1 allows
    ''' 1000 common variables, anything else 200. It takes no lock itself and in the code here is
    ''' called only from Init, which already holds m_objBaseLock.
    ''' </summary>
    Private Sub CheckOptions()
        Dim nStatus As Short
        Dim nValue As SByte

        ' The returned status is not passed to CheckErrorCode; if the read leaves nValue unfilled
        ' it stays 0 and the limit becomes 200.
        nStatus = CBase.m_objApi.GetBit(COMMON_VARIABLE_1000_SETS_MAJOR_INDEX, COMMON_VARIABLE_1000_SETS_SUBSRIPT_INDEX, COMMON_VARIABLE_1000_SETS_MINOR_INDEX, nValue, NC_COM)
        ' Only exactly 1 selects the larger limit; any other value, such as -128, selects 200.
        If nValue = 1 Then
            CBase.m_intMaxCommonVarialbeCount = 1000
        Else
            CBase.m_intMaxCommonVarialbeCount = 200
        End If
    End Sub
#End Region

End Class
End Namespace
