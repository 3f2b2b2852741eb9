' Reads program-execution data from the CNC through m_objApi: sequence and block numbers, running
' state, active, cycle-select and schedule program names and file names, the current cycle
' selection, M-code lines, the cycle-complete bit and the executing block. The constructor fixes
' the subsystem once, storing both the enum value used in log text and the numeric code passed to
' every API call. Each getter takes m_objBaseLock, builds a parameter string for messages, calls
' one m_objApi getter with a major-index constant, and hands the result code to CheckErrorCode.
' Raw codes are mapped to enumerations where needed, and the outcome is logged at logGet level
' from a Finally block. CycleComplete is the exception: it queries NC_PLC instead of the stored
' subsystem.
Option Strict On
Imports System.IO
Imports System.Threading
Imports Lorvelio.CGDATAPI.Enumerations
Imports Lorvelio.CGDATAPI.DataAPI
Namespace DataAPI
Public Class CProgram
    Inherits CBase

#Region "CProgram - Public Procedures \ Functions"

    Public Sub New()
        ' Registers this instance with the base class under its class id and name before the
        ' subsystem fields are set.
        MyBase.New(CPROGRAM_CLASS_ID, "CProgram")
        ' set current subsystem
        m_intCurrentSubSystem = SubSystemEnum.Default_Path
        ' m_intCurrentSubSystem (shown by name in logs) and m_nSubSystem (sent to the API) must
        ' describe the same subsystem. CShort is required under Option Strict, and a GetSubSystem
        ' result outside Short range raises OverflowException.
        m_nSubSystem = CShort(GetSubSystem(SubSystemEnum.Default_Path))
    End Sub

#Region "Get Cycle Selection information functions"
    ''' <summary>
    ''' Returns the text read under PROGRAM_EXECUTE_SEQUENCE_NUMBER_MAJOR_INDEX with all three
    ''' sub-indices zero. If the read fails and the exception handler returns, the caller gets an
    ''' empty string.
    ''' </summary>
    Public Function GetExecutedSequenceNumber() As String
        ' Holding the shared base lock keeps this API call and its logging from interleaving with
        ' any other getter on this instance.
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim strRet As String
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean
            'Initialize
            strRet = ""
            ' The function name is used both as the prefix of strErrorMessage and as the name
            ' passed to LogMessage.
            strFunctionName = "GetExecutedSequenceNumber"
            bWasErrr = False
            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                ' For the default subsystem this yields "GetExecutedSequenceNumber() - Subsystem
                ' Default_Path", the context handed to CheckErrorCode.
                strErrorMessage = String.Format("{0}{1}", strFunctionName, strFunctionParams)
                ' strRet is the output argument; because it starts as "", that empty value is what
                ' gets logged and returned when the call throws before filling it.
                cRet = m_objApi.GetByString(PROGRAM_EXECUTE_SEQUENCE_NUMBER_MAJOR_INDEX, CShort(0), CShort(0), CShort(0), strRet, m_nSubSystem)
                ' The result code is checked before anything reads strRet, so a failing code is
                ' routed through CheckErrorCode with the message built above.
                CheckErrorCode(cRet, strErrorMessage)
            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                ' Finally runs on success and on failure, so every call produces exactly one log
                ' entry; bWasErrr tells LogMessage which case occurred.
                strLoggingMessage &= String.Format("Return = {0}", strRet)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try
            ' The return sits after End Try inside the lock, so the value is returned only once
            ' logging has finished.
            Return strRet
        End SyncLock
    End Function

    ''' <summary>
    ''' Reads an Integer under PROGRAM_CURRENT_BLOCK_NUMBER_MAJOR_INDEX with both minor indices
    ''' zero. On a handled failure it returns 0, the default of intOut.
    ''' </summary>
    Public Function GetCurrentBlockNumber() As Integer
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim intOut As Integer
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean
            'Initialize
            strFunctionName = "GetCurrentBlockNumber"
            bWasErrr = False
            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                strErrorMessage = String.Format("{0}{1}", strFunctionName, strFunctionParams)
                ' GetInt takes one fewer index argument than GetByString; the two zeros here are
                ' the only sub-indices.
                cRet = m_objApi.GetInt(PROGRAM_CURRENT_BLOCK_NUMBER_MAJOR_INDEX, CShort(0), CShort(0), intOut, m_nSubSystem)
                CheckErrorCode(cRet, strErrorMessage)
            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                strLoggingMessage &= String.Format("Return = {0}", intOut)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try
            Return intOut
        End SyncLock
    End Function

    ''' <summary>
    ''' Reads a signed byte and accepts only 0 (NotRun) and 1 (Executing). Any other raw value is
    ''' rejected rather than cast.
    ''' </summary>
    Public Function GetProgramRunningState() As ProgramRunningStateEnum
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim nOut As SByte
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean
            'Initialize
            Dim enRet As ProgramRunningStateEnum
            strFunctionName = "GetProgramRunningState"
            ' nOut is zeroed explicitly so that a call which throws before writing it still leaves
            ' a defined value.
            nOut = 0
            bWasErrr = False
            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                strErrorMessage = String.Format("{0}{1}", strFunctionName, strFunctionParams)
                cRet = m_objApi.GetByte(PROGRAM_RUNNING_STATE_MAJOR_INDEX, CShort(0), CShort(0), nOut, m_nSubSystem)
                CheckErrorCode(cRet, strErrorMessage)
                ' An explicit Select is used instead of a cast, so an unexpected code cannot pass
                ' through as an undefined enum value. For example, a raw 2 goes to ThrowNE with
                ' "Invalid program running state: 2".
                Select Case nOut
                    Case 0 : enRet = ProgramRunningStateEnum.NotRun
                    Case 1 : enRet = ProgramRunningStateEnum.Executing
                    Case Else : ThrowNE(strErrorMessage, String.Format("Invalid program running state: {0}", nOut))
                End Select
            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                strLoggingMessage &= String.Format("Return = {0}", enRet)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try
            Return enRet
        End SyncLock
    End Function

    ''' <summary>
    ''' Same pattern as GetActiveProgramName, but it reads PROGRAM_ACTIVE_INDEX_PROGRAM_MAJOR_INDEX;
    ''' it returns "" on a handled failure.
    ''' </summary>
    Public Function GetActiveIndexProgram() As String
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean
            'Initialize
            strFunctionName = "GetActiveIndexProgram"
            Dim strProgramName As String = ""
            bWasErrr = False
            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                strErrorMessage = String.Format("{0}{1}", strFunctionName, strFunctionParams)
                cRet = m_objApi.GetByString(PROGRAM_ACTIVE_INDEX_PROGRAM_MAJOR_INDEX, CShort(0), CShort(0), CShort(0), strProgramName, m_nSubSystem)
                CheckErrorCode(cRet, strErrorMessage)
            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                strLoggingMessage &= String.Format("Return = {0}", strProgramName)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try
            Return strProgramName
        End SyncLock
    End Function

    ''' <summary>
    ''' Returns the active part-program name for the given cycle. The cycle's numeric enum value is
    ''' passed as the first sub-index, so each cycle reads its own slot under the same major index.
    ''' </summary>
    Public Function GetCycleSelectProgramName(ByVal enProgramCycle As ProgramCycleEnum) As String
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean
            'Initialize
            strFunctionName = "GetCycleSelectProgramName"
            Dim strProgramName As String = ""
            Dim nCycle As Short
            ' CType uses the member's underlying value, not its position, and throws
            ' OverflowException if that value does not fit in a Short; this happens before the
            ' Try, so no log entry is written in that case.
            nCycle = CType(enProgramCycle, Short)
            bWasErrr = False
            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                ' The cycle is logged as a number, not as its enum name, e.g. "(enProgramCycle 1)
                ' - Subsystem Default_Path".
                strFunctionParams &= String.Format("enProgramCycle {0}", nCycle.ToString)
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                strErrorMessage = String.Format("{0}{1}", strFunctionName, strFunctionParams)
                ' Get current cycle program name
                cRet = m_objApi.GetByString(PROGRAM_CYCLE_SELECT_ACTIVE_PART_PROGRAM_NAME_MAJOR_INDEX, nCycle, CShort(0), CShort(0), strProgramName, m_nSubSystem)
                CheckErrorCode(cRet, strErrorMessage)
            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                strLoggingMessage &= String.Format("Return = {0}", strProgramName)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try
            Return strProgramName
        End SyncLock
    End Function

    ''' <summary>
    ''' Identical to GetCycleSelectProgramName except that it reads the file-name index for the
    ''' cycle instead of the name index.
    ''' </summary>
    Public Function GetCycleSelectProgramFileName(ByVal enProgramCycle As ProgramCycleEnum) As String
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean
            'Initialize
            strFunctionName = "GetCycleSelectProgramFileName"
            Dim strProgramName As String = ""
            Dim nCycle As Short
            nCycle = CType(enProgramCycle, Short)
            bWasErrr = False
            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= String.Format("enProgramCycle {0}", nCycle.ToString)
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                strErrorMessage = String.Format("{0}{1}", strFunctionName, strFunctionParams)
                ' Get current cycle program file name
                cRet = m_objApi.GetByString(PROGRAM_CYCLE_SELECT_ACTIVE_PART_PROGRAM_FILE_NAME_MAJOR_INDEX, nCycle, CShort(0), CShort(0), strProgramName, m_nSubSystem)
                CheckErrorCode(cRet, strErrorMessage)
            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                strLoggingMessage &= String.Format("Return = {0}", strProgramName)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try
            Return strProgramName
        End SyncLock
    End Function

    ''' <summary>
    ''' Reads the active part-program file name with all sub-indices zero; it returns "" on a
    ''' handled failure.
    ''' </summary>
    Public Function GetActiveProgramFileName() As String
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean
            'Initialize
            strFunctionName = "GetActiveProgramFileName"
            Dim strProgramName As String = ""
            bWasErrr = False
            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                strErrorMessage = String.Format("{0}{1}", strFunctionName, strFunctionParams)
                ' Get active program file name
                cRet = m_objApi.GetByString(PROGRAM_ACTIVE_PART_PROGRAM_FILE_NAME_MAJOR_INDEX, CShort(0), CShort(0), CShort(0), strProgramName, m_nSubSystem)
                CheckErrorCode(cRet, strErrorMessage)
            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                strLoggingMessage &= String.Format("Return = {0}", strProgramName)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try
            Return strProgramName
        End SyncLock
    End Function

    ''' <summary>
    ''' Reads the active part-program name with all sub-indices zero; it differs from
    ''' GetActiveProgramFileName only in the major index.
    ''' </summary>
    Public Function GetActiveProgramName() As String
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean
            'Initialize
            strFunctionName = "GetActiveProgramName"
            Dim strProgramName As String = ""
            bWasErrr = False
            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                strErrorMessage = String.Format("{0}{1}", strFunctionName, strFunctionParams)
                ' Get active program name
                cRet = m_objApi.GetByString(PROGRAM_ACTIVE_PART_PROGRAM_NAME_MAJOR_INDEX, CShort(0), CShort(0), CShort(0), strProgramName, m_nSubSystem)
                CheckErrorCode(cRet, strErrorMessage)
            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                strLoggingMessage &= String.Format("Return = {0}", strProgramName)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try
            Return strProgramName
        End SyncLock
    End Function

    ''' <summary>
    ''' Reads the active schedule program file name with all sub-indices zero; it returns "" on a
    ''' handled failure.
    ''' </summary>
    Public Function GetActiveScheduleProgramFileName() As String
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean
            'Initialize
            strFunctionName = "GetActiveScheduleProgramFileName"
            Dim strProgramName As String = ""
            bWasErrr = False
            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                strErrorMessage = String.Format("{0}{1}", strFunctionName, strFunctionParams)
                ' Get active schedule program file name
                cRet = m_objApi.GetByString(PROGRAM_ACTIVE_SCHEDULE_PROGRAM_FILE_NAME_MAJOR_INDEX, CShort(0), CShort(0), CShort(0), strProgramName, m_nSubSystem)
                CheckErrorCode(cRet, strErrorMessage)
            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                strLoggingMessage &= String.Format("Return = {0}", strProgramName)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try
            Return strProgramName
        End SyncLock
    End Function

    ''' <summary>
    ''' Obtaining the present cycle selection.
    ''' </summary>
    Public Function GetCurrentCycleSelection() As ProgramCycleEnum
        ' Reads a Short under PROGRAM_CYCLE_SELECTION_MAJOR_INDEX and maps raw 0, 1 and 2 to the
        ' grinding, dressing and truing cycles.
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim nOut As Short
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean
            'Initialize
            Dim enRet As ProgramCycleEnum
            strFunctionName = "GetCurrentCycleSelection"
            nOut = 0
            bWasErrr = False
            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                strErrorMessage = String.Format("{0}{1}", strFunctionName, strFunctionParams)
                cRet = m_objApi.GetSInt(PROGRAM_CYCLE_SELECTION_MAJOR_INDEX, CShort(0), CShort(0), nOut, m_nSubSystem)
                CheckErrorCode(cRet, strErrorMessage)
                ' For example, a raw 1 yields DressingCycle, while a raw 3 or -1 goes to ThrowNE
                ' with "Invalid program cycle: 3" or "Invalid program cycle: -1".
                Select Case nOut
                    Case 0 : enRet = ProgramCycleEnum.GrindingCycle
                    Case 1 : enRet = ProgramCycleEnum.DressingCycle
                    Case 2 : enRet = ProgramCycleEnum.TruingCycle
                    Case Else : ThrowNE(strErrorMessage, String.Format("Invalid program cycle: {0}", nOut))
                End Select
            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                strLoggingMessage &= String.Format("Return = {0}", enRet)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try
            Return enRet
        End SyncLock
    End Function

    ''' <summary>
    ''' Picks one of three major indices from the requested line and reads that line's text through
    ''' UpdateText. The result is blanked if it begins with a space and is trimmed before it is
    ''' returned.
    ''' </summary>
    Public Function GetMCodes(ByVal enMCodes As MCodesEnum) As String
        'Get m-code from cnc.
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim intIn As Integer ' m-code line
            Dim nMcodeType As Integer
            Dim arrOut() As Short
            Dim nIndex1 As Integer
            Dim strOut As String
            Dim nMcodeIndex As Integer
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean
            'Initialize
            strFunctionName = "GetMCodes"
            strOut = ""
            ' The enum's numeric value is used only for the parameter text; the branch below
            ' compares enum members directly.
            intIn = CType(enMCodes, Integer)
            ' nMcodeType, nIndex1 and arrOut are passed to UpdateText with these starting values;
            ' this method never reads them afterwards.
            nMcodeType = -1
            nIndex1 = 0
            ' ReDim with upper bound -1 creates a zero-length array, so UpdateText receives an
            ' empty array rather than Nothing.
            ReDim arrOut(-1)
            nMcodeIndex = 0
            bWasErrr = False
            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= String.Format("enMCodes {0}", intIn.ToString)
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                strErrorMessage = String.Format("{0}{1}", strFunctionName, strFunctionParams)
                ' Check m-code line index input
                strErrorMessage &= String.Format("get M Codes line {0}", [Enum].GetName(GetType(MCodesEnum), enMCodes))
                ' Only the three defined lines are accepted. Any other value reaches ThrowNE
                ' before the API is called, so an invalid line never reaches the CNC.
                If (enMCodes = MCodesEnum.MCodes_Line1) Then
                    nMcodeIndex = PROGRAM_GET_M_CODES_LINE_1_MAJOR_INDEX
                ElseIf (enMCodes = MCodesEnum.MCodes_Line2) Then
                    nMcodeIndex = PROGRAM_GET_M_CODES_LINE_2_MAJOR_INDEX
                ElseIf (enMCodes = MCodesEnum.MCodes_Line3) Then
                    nMcodeIndex = PROGRAM_GET_M_CODES_LINE_3_MAJOR_INDEX
                Else : ThrowNE(strErrorMessage, "Invalid M-Code line index")
                End If
                ' Unlike the other getters, which read a value under a major index, this uses
                ' UpdateText with the selected index narrowed to Short.
                cRet = m_objApi.UpdateText(CShort(nMcodeIndex), &H64, 10, strOut, nMcodeType, nIndex1, arrOut, m_nSubSystem)
                CheckErrorCode(cRet, strErrorMessage)
                ' A reply whose first character is a space is treated as empty. An empty reply
                ' makes Substring(0, 1) throw ArgumentOutOfRangeException, which is caught below
                ' and marked as an error.
                If (strOut.Substring(0, 1) = " ") Then strOut = ""
            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                ' The log records the untrimmed text, so a returned value can differ from the
                ' logged one by surrounding whitespace.
                strLoggingMessage &= String.Format("Return = {0}", strOut)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try
            ' Trim removes surrounding whitespace, so " M03 " would be returned as "M03".
            Return strOut.Trim
        End SyncLock
    End Function

    ''' <summary>
    ''' Returns True when the cycle-complete bit is 1 and False when it is 0. The read goes to
    ''' NC_PLC, so the subsystem chosen in the constructor affects only the log text here.
    ''' </summary>
    Public Function CycleComplete() As Boolean
        Dim cRet As Short
        Dim blnOut As Boolean
        Dim btmOut As SByte
        Dim strErrorMessage As String = ""
        Dim strLogMessage As String = ""
        Dim strLoggingMessage As String = ""
        Dim strFunctionParams As String = ""
        Dim strFunctionName As String
        Dim bWasErrr As Boolean
        ' The locals are declared before the lock here, unlike the other getters, but they are
        ' still assigned and used only inside it.
        SyncLock m_objBaseLock
            'Initialize
            strFunctionName = "CycleComplete"
            ' Assigning Nothing to an SByte sets it to 0, which is the same value as "not
            ' complete".
            btmOut = Nothing
            bWasErrr = False
            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                ' This logs the numeric m_nSubSystem, not the enum name used elsewhere, so its log
                ' lines show a number after "Subsystem".
                strFunctionParams &= String.Format("Subsystem {0}", m_nSubSystem)
                strErrorMessage = strFunctionName & strFunctionParams

                ' Call api function
                cRet = m_objApi.GetBit(PROGRAM_GET_CYCLE_COMPLETE_MAJOR_INDEX, CShort(PROGRAM_GET_CYCLE_COMPLETE_SUBSCRIPT_INDEX), CShort(PROGRAM_GET_CYCLE_COMPLETE_MINOR_INDEX), btmOut, NC_PLC)
                CheckErrorCode(cRet, strErrorMessage)
                ' Check return value
                If (btmOut = 0) Then
                    blnOut = False
                ElseIf (btmOut = 1) Then
                    blnOut = True
                Else
                    ThrowNE(strErrorMessage, String.Format("Invalid returned value from function: {0}", btmOut.ToString))
                End If
            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                ' blnOut defaults to False, so a handled failure logs and returns False, the same
                ' value as an incomplete cycle; bWasErrr in the log is what separates the two.
                strLoggingMessage &= String.Format("Return: {0} ", blnOut)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try
            Return blnOut
        End SyncLock
    End Function

    ''' <summary>
    ''' Reads the currently executing block text with all sub-indices zero; it returns "" on a
    ''' handled failure.
    ''' </summary>
    Public Function GetExecuteBlock() As String
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean
            'Initialize
            strFunctionName = "GetExecuteBlock"
            Dim strOut As String = ""
            bWasErrr = False
            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                strErrorMessage = String.Format("{0}{1}", strFunctionName, strFunctionParams)
                cRet = m_objApi.GetByString(PROGRAM_GET_EXECUTE_BLOCK_MAJOR_INDEX, CShort(0), CShort(0), CShort(0), strOut, m_nSubSystem)
                CheckErrorCode(cRet, strErrorMessage)
            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                strLoggingMessage &= String.Format("Return = {0}", strOut)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try
            Return strOut
        End SyncLock
    End Function

#End Region

#End Region
End Class
End Namespace
