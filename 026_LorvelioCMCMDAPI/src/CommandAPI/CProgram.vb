Imports Lorvelio.CMCMDAPI.General
Imports Lorvelio.CMCMDAPI.Enumerations

Namespace CommandAPI
Partial Public Class CProgram
    Inherits CBase
    ''' <summary>
    ''' All CProgram instances share one class-wide lock, so only one command from this class
    ''' reaches the controller at a time. CSpec and CViews each have their own lock and are not
    ''' serialized against this one.
    ''' </summary>
    Private Const m_strClassName As String = "CProgram"
    'Centralize all lock objects here...
    Private Shared m_objLock As Object = New Object
    ''' <summary> 
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New(modMain.CPROGRAM_CLASS_ID, "CProgram")

        Dim strFunctionName As String = "New"
        Dim strLogMessage As String = ""
        Dim strErrorMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        Try
            strLogMessage &= "("
            strLogMessage &= ")"
            strLogMessage &= " - "

            strErrorMessage = String.Format("{0}{1}", strFunctionName, strLogMessage)
        Catch ex As Exception
            blnExceptionCaught = True

            Call AllExceptionHandler(strFunctionName, strLogMessage, ex)
        Finally
            ' This runs whether or not construction raised an exception, and the flag tells
            ' LogMessage which case applies. Constructors log at logAll and commands log at
            ' logSet.
            Call LogMessage(strFunctionName, strLogMessage, strErrorMessage, LoggingLevelEnum.logAll, blnExceptionCaught)
        End Try
    End Sub
    ''' <summary> 
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal strLoggingName As String)
        MyBase.New(modMain.CPROGRAM_CLASS_ID, "CProgram", strLoggingName)
        Dim strFunctionName As String = "New"
        Dim strLogMessage As String = ""
        Dim strErrorMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        Try
            ' The logging name also goes to the base class and is echoed in the log.
            strLogMessage &= "("
            strLogMessage &= String.Format("strLoggingName {0}", strLoggingName)
            strLogMessage &= ")"
            strLogMessage &= " - "

            strErrorMessage = String.Format("{0}{1}", strFunctionName, strLogMessage)
        Catch ex As Exception
            blnExceptionCaught = True

            Call AllExceptionHandler(strFunctionName, strLogMessage, ex)
        Finally
            Call LogMessage(strFunctionName, strLogMessage, strErrorMessage, LoggingLevelEnum.logAll, blnExceptionCaught)
        End Try
    End Sub
#Region "- SelectMainProgram -"
    ''' <summary>
    ''' Start to execute machining program and Run in AUTO mode
    ''' </summary>
    ''' <param name="strMainProgram">Main program NO.</param>
    ''' <param name="strSubProgram">Subprogram NO.</param>
    ''' <param name="strProgramName">Program name</param>
    ''' <param name="enFileReadMode">Device which contains he selected machining program</param>
    ''' <remarks></remarks>
    Public Sub SelectMainProgram(ByVal strMainProgram As String, Optional ByVal strSubProgram As String = "", _
                                 Optional ByVal strProgramName As String = "", _
                                 Optional ByVal enFileReadMode As FileReadModeEnum = FileReadModeEnum.A)
        ' Held as Integer so that Enum.GetName can put the mode's name in the log.
        Dim intFileReadMode As Integer = enFileReadMode
        Dim intResult As Integer
        Dim strInputOutputErrorMsg As String = ""
        Dim strUserErrorMsg As String = ""
        Dim strLogMessage As String = ""
        Dim strFunctionName As String = "SelectMainProgram"
        Dim strErrorMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        Try
            'Syncronous if Async API needed...
            SyncLock m_objLock
                ' Arguments must not be Nothing. ToString on Nothing throws here, before the
                ' controller is called, and the call ends in AllExceptionHandler.
                strLogMessage &= "("
                strLogMessage &= String.Format("strMainProgram {0}", strMainProgram.ToString)
                strLogMessage &= ", "
                strLogMessage &= String.Format("strSubProgram {0}", strSubProgram.ToString)
                strLogMessage &= ", "
                strLogMessage &= String.Format("strProgramName {0}", strProgramName.ToString)
                strLogMessage &= ", "
                strLogMessage &= String.Format("enFileReadMode {0}", System.Enum.GetName(GetType(FileReadModeEnum), intFileReadMode))
                strLogMessage &= ")"
                strLogMessage &= " - "

                ' This becomes the prefix of any error raised below, for example
                ' "SelectMainProgram(strMainProgram 100, strSubProgram , ...) - ".
                strInputOutputErrorMsg = String.Format("{0}{1}", strFunctionName, strLogMessage)

                'Check parameters...
                If (enFileReadMode < 0) Or _
                   (enFileReadMode > 2) Then
                    ' Only modes 0 to 2 are accepted. Any other value is passed to ThrowNE with
                    ' its number, before the controller is called.
                    strErrorMessage = String.Format("Invalid File Read Mode value = {0}", enFileReadMode.ToString())
                    ThrowNE(strInputOutputErrorMsg, strErrorMessage)
                End If

                'Call DLL to get data...
                intResult = m_objCommand.SelectMainProgram(strMainProgram, strSubProgram, strProgramName, CShort(enFileReadMode))
                ' On a negative result, the first four characters of the controller's last error
                ' text are tried as a more specific code.
                If (intResult < 0) Then
                    'Exception thrown from internal processing...
                    strUserErrorMsg = m_objCommand.GetLastErrorMsg()

                    ' Parsing is best effort. Text that is Nothing, shorter than four characters
                    ' or not numeric raises an exception that is swallowed here, and the negative
                    ' result stands. Only a positive code replaces it: text starting "1234" turns
                    ' the result into 1234.
                    Try
                        Dim intErrorCode As Integer

                        intErrorCode = CInt(strUserErrorMsg.Substring(0, 4))
                        If intErrorCode > 0 Then
                            intResult = intErrorCode
                        End If

                    Catch exInner As Exception
                    End Try
                End If

                'Return...
                Call CheckErrorCode(intResult, strInputOutputErrorMsg)
            End SyncLock

        Catch ex As Exception
            blnExceptionCaught = True

            ' Any exception raised in the Try ends up here, including argument, parsing-free
            ' controller and CheckErrorCode failures.
            Call AllExceptionHandler(strFunctionName, strLogMessage, ex)
        Finally
            ' Logged at logSet on every path, with the argument summary and the caught flag.
            Call LogMessage(strFunctionName, strLogMessage, strInputOutputErrorMsg, LoggingLevelEnum.logSet, blnExceptionCaught)
        End Try
    End Sub
#End Region
#Region "- CancelMainProgram -"
    ''' <summary>
    ''' Cancel running machining program
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CancelMainProgram()
        Dim intResult As Integer
        Dim strInputOutputErrorMsg As String = ""
        Dim strInputErrorMsg As String = ""
        Dim strLogMessage As String = ""
        Dim strFunctionName As String = "CancelMainProgram"
        Dim strErrorMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        Try
            'Syncronous if Async API needed...
            SyncLock m_objLock
                strLogMessage &= "("
                strLogMessage &= ")"
                strLogMessage &= " - "

                ' Unlike the other commands, the error prefix here is fixed text with no function
                ' name or arguments.
                strInputOutputErrorMsg = String.Format("{0}", "Cancel main program")

                'Call DLL to get data...
                intResult = m_objCommand.ProgramCancel()
                ' Same recovery as in SelectMainProgram. A positive four-digit prefix of the last
                ' error text replaces the negative result; anything unparsable leaves it
                ' unchanged.
                If (intResult < 0) Then
                    'Exception thrown from internal processing...
                    strInputErrorMsg = m_objCommand.GetLastErrorMsg()

                    Try
                        Dim intErrorCode As Integer

                        intErrorCode = CInt(strInputErrorMsg.Substring(0, 4))
                        If intErrorCode > 0 Then
                            intResult = intErrorCode
                        End If

                    Catch exInner As Exception
                    End Try
                End If

                'Return...
                Call CheckErrorCode(intResult, strInputOutputErrorMsg)
            End SyncLock

        Catch ex As Exception
            blnExceptionCaught = True

            Call AllExceptionHandler(strFunctionName, strLogMessage, ex)
        Finally
            Call LogMessage(strFunctionName, strLogMessage, strInputOutputErrorMsg, LoggingLevelEnum.logSet, blnExceptionCaught)
        End Try
    End Sub
#End Region
#Region "- SelectScheduleProgram -"
    ''' <summary> 
    ''' Function Name      : SelectScheduleProgram
    ''' Version (Date)     : 1.0 (09/27/2011)
    ''' Basic specifications: Starts execution of scheduled machining program and Run in AUTO mode.
    ''' Ladder development  : N/A
    ''' Function            : Start to execute schedule machining program and Run in AUTO mode
    ''' Individual function : The schedule machining program file should be already exist.
    ''' Individual Language : The path set in the file name should exist. If this path does not exist, or it is not selected correctly, a Program Start Error occurs.
    ''' Parameter           : strFileName - Schedule Program File Name with path of NC device.
    ''' Others              :
    ''' Hardware configuration : 
    '''     + Operation from CNCPanel: Operation screen (CNC screen) should be displayed.
    '''     + Operation from CNCPanel2/RMTPanel: Operation screen should be displayed.
    ''' Software configuration : 
    '''     + Operation from CNCPanel: Operation Mode should be selected.
    '''     + Operation from CNCPanel2/RMTPanel: Operation Mode should be selected.
    ''' </summary>
    ''' <param name="strScheduleProgramFileName">Schedule Program File Name</param>
    ''' <remarks></remarks>
    Public Sub SelectScheduleProgram(ByVal strScheduleProgramFileName As String)
        Dim intResult As Integer
        Dim strInputOutputErrorMsg As String = ""
        Dim strInputErrorMsg As String = ""
        Dim strLogMessage As String = ""
        Dim strFunctionName As String = "SelectScheduleProgram"
        Dim strErrorMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        Try
            'Syncronous if Async API needed...
            SyncLock m_objLock
                strLogMessage &= "("
                ' A Nothing file name throws here, before the controller is called.
                strLogMessage &= String.Format("strScheduleProgramFileName {0}", strScheduleProgramFileName.ToString)
                strLogMessage &= ")"

                strLogMessage &= " - "

                strInputOutputErrorMsg = String.Format("{0}{1}", strFunctionName, strLogMessage)

                'Call DLL to get data...
                intResult = m_objCommand.SelectScheduleProgram(strScheduleProgramFileName)
                ' Same recovery as in SelectMainProgram: only a positive code parsed from the
                ' first four characters replaces the negative result.
                If (intResult < 0) Then
                    'Exception thrown from internal processing...
                    strInputErrorMsg = m_objCommand.GetLastErrorMsg

                    Try
                        Dim intErrorCode As Integer

                        intErrorCode = CInt(strInputErrorMsg.Substring(0, 4))
                        If intErrorCode > 0 Then
                            intResult = intErrorCode
                        End If

                    Catch exInner As Exception
                    End Try
                End If

                'Return...
                Call CheckErrorCode(intResult, strInputOutputErrorMsg)
            End SyncLock

        Catch ex As Exception
            blnExceptionCaught = True

            Call AllExceptionHandler(strFunctionName, strLogMessage, ex)
        Finally
            Call LogMessage(strFunctionName, strLogMessage, strInputOutputErrorMsg, LoggingLevelEnum.logSet, blnExceptionCaught)
        End Try
    End Sub
#End Region
#Region "- ReturnSearch -"
    ''' <summary>
    ''' Restart machining program from defined Sequence/ Block number.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReturnSearch(ByVal strSequence As String, _
                            ByVal enAxisMovementOrder As AxisMovementOrderEnum, _
                            ByVal enMidBlockRestart As MIDBlockRestartEnum, _
                            Optional ByVal intNumberRelativeBlock As Integer = 0, _
                            Optional ByVal intRepeatnumber As Integer = 1)
        Dim intResult As Integer
        Dim strInputOutputErrorMsg As String = ""
        Dim strInputErrorMsg As String = ""
        Dim strLogMessage As String = ""
        Dim strFunctionName As String = "ReturnSearch"
        Dim strErrorMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        ' Held as Integer for Enum.GetName in the log. A value with no named member is logged as
        ' empty text.
        Dim intAxisMovementOrder As Integer = enAxisMovementOrder
        Dim intMIDBlockRestart As Integer = enMidBlockRestart

        Try
            'Syncronous if Async API needed...
            SyncLock m_objLock
                strLogMessage &= "("
                ' A Nothing sequence throws here, before the controller is called.
                strLogMessage &= String.Format("strSequence {0}", strSequence.ToString)
                strLogMessage &= ", "
                strLogMessage &= String.Format("enAxisMovementOrder {0}", System.Enum.GetName(GetType(AxisMovementOrderEnum), intAxisMovementOrder))
                strLogMessage &= ", "
                strLogMessage &= String.Format("enMidBlockRestart {0}", System.Enum.GetName(GetType(MIDBlockRestartEnum), intMIDBlockRestart))
                strLogMessage &= ", "
                strLogMessage &= String.Format("intNumberRelativeBlock {0}", intNumberRelativeBlock.ToString)
                strLogMessage &= ", "
                strLogMessage &= String.Format("intRepeatnumber {0}", intRepeatnumber.ToString)
                strLogMessage &= ")"
                strLogMessage &= " - "

                ' The text calls intRepeatnumber the order number; it is the value sent as the
                ' repeat count. In the controller call the argument order differs from this
                ' method's parameter order: the repeat count goes second, as text. Convert.ToSByte
                ' needs enum values from 0 to 127, and CShort needs intNumberRelativeBlock within
                ' -32768 to 32767. An out-of-range value throws OverflowException before the
                ' controller is called.
                strInputOutputErrorMsg = String.Format("Perform return search at sequence/block number {0}, axis movement order {1}, MID Block restart {2}, number of relative blocks {3}, and order number {4}", _
                                        strSequence, _
                                        [Enum].GetName(GetType(AxisMovementOrderEnum), intAxisMovementOrder), _
                                        [Enum].GetName(GetType(MIDBlockRestartEnum), intMIDBlockRestart), _
                                        intNumberRelativeBlock.ToString, _
                                        intRepeatnumber.ToString)

                'Call DLL to get data...
                intResult = m_objCommand.RestartSequence(strSequence, intRepeatnumber.ToString, Convert.ToSByte(enAxisMovementOrder), Convert.ToSByte(enMidBlockRestart), CShort(intNumberRelativeBlock))
                ' Same recovery as in SelectMainProgram: only a positive four-digit code replaces
                ' the negative result.
                If (intResult < 0) Then
                    'Exception thrown from internal processing...
                    strInputErrorMsg = m_objCommand.GetLastErrorMsg()

                    Try
                        Dim intErrorCode As Integer

                        intErrorCode = CInt(strInputErrorMsg.Substring(0, 4))
                        If intErrorCode > 0 Then
                            intResult = intErrorCode
                        End If

                    Catch exInner As Exception
                    End Try
                End If

                'Return...
                Call CheckErrorCode(intResult, strInputOutputErrorMsg)
            End SyncLock

        Catch ex As Exception
            blnExceptionCaught = True

            Call AllExceptionHandler(strFunctionName, strLogMessage, ex)
        Finally
            Call LogMessage(strFunctionName, strLogMessage, strInputOutputErrorMsg, LoggingLevelEnum.logSet, blnExceptionCaught)
        End Try
    End Sub
#End Region
End Class
End Namespace
