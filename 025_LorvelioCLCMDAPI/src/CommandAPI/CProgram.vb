' Wraps the program-selection, cancel and sequence-restart commands sent through the inherited
' m_objCommand object, with one public Sub per command. Each Sub follows the same path: take the
' shared lock, build a parameter string for logging and a message describing the request, and call
' the command object. When the command returns an error, the Sub reads GetLastErrorMsg and takes
' its first four characters as a numeric error code. The resulting number goes to CheckErrorCode
' with the Sub's base error number plus an offset, any exception goes to AllExceptionHandler, and
' LogMessage runs in Finally whether or not something failed. Because the lock is Shared, calls
' from every instance of this class run one at a time.
Imports System.Threading
Imports Lorvelio.FlexNet
Imports Lorvelio.CLCMDAPI.CommandAPI

Namespace CommandAPI
''' <summary>
''' Each public Sub has its own block of base error numbers in steps of ten, from 3000 to 3070, so a
''' reported number points back to the method and the step that raised it.
''' </summary>
Public Class CProgram
    Inherits CBase

    'use this lock object for anything requiring thread sync (like reads and writes to member variables modified by other threads)
    Private Shared m_objLock As Object = New Object

    ''' <summary>
    ''' Passes the class id and the name "CProgram" to CBase, without a logging name.
    ''' </summary>
    Public Sub New()
        MyBase.New(CPROGRAM_CLASS_ID, "CProgram")
    End Sub

    ''' <summary>
    ''' Same as the parameterless constructor, but also hands the caller's logging name to CBase.
    ''' </summary>
    Public Sub New(ByVal strLoggingName As String)
        MyBase.New(CPROGRAM_CLASS_ID, "CProgram", strLoggingName)
    End Sub

    ''' <summary>
    ''' Selects the main program, plus optional sub, substitute and program names, with no side
    ''' argument. Unlike the side-specific and cancel methods, it does not call ValidateControlType
    ''' first.
    ''' </summary>
    Public Sub SelectMainProgram(ByVal strMainProgramFileName As String, _
                                 Optional ByVal strSubProgramFileName As String = "", _
                                 Optional ByVal strSystemSubtituteProgramFileName As String = "", _
                                 Optional ByVal strProgramName As String = "")

        Const strMethod As String = "SelectMainProgram"
        ' Errors from CheckErrorCode are reported under 3001, and AllExceptionHandler receives
        ' 3000.
        Const lngBaseErrorNum As Integer = 3000
        Dim lngErrNum As Integer
        Dim strMessage As String
        Dim strErrMsg As String = ""
        Dim blnLoggedError As Boolean = False
        ' Starts as Nothing; VB string concatenation treats Nothing as empty, so the first +=
        ' yields "(".
        Dim strParamInf As String

        Try
            ' m_objLock is Shared, so two instances calling any of these Subs at once still wait
            ' on each other, and the command object is never driven by two threads through this
            ' class.
            SyncLock m_objLock
                ' Calling ToString on a parameter that is Nothing throws NullReferenceException
                ' here; the Catch then receives it, and strParamInf holds only the part built so
                ' far.
                strParamInf += "("
                strParamInf += String.Format("strMainProgramFileName {0}", strMainProgramFileName.ToString())
                strParamInf += ", "
                strParamInf += String.Format("strSubProgramFileName {0}", strSubProgramFileName.ToString())
                strParamInf += ", "
                strParamInf += String.Format("strSystemSubstituteProgramFileName {0}", strSystemSubtituteProgramFileName.ToString())
                strParamInf += ", "
                strParamInf += String.Format("strProgramName {0}", strProgramName.ToString())
                strParamInf += ") - "

                ' strMessage describes the request for the error paths below; strParamInf is only
                ' used for logging.
                strMessage = String.Format("select main program file name = '{0}', sub program file name = '{1}', system subtitute program file name = '{2}', Program name ='{3}'", _
                                            strMainProgramFileName, _
                                            strSubProgramFileName, _
                                            strSystemSubtituteProgramFileName, _
                                            strProgramName)

                ' A negative return means the command failed, and the details are then fetched
                ' from the command object's last error message.
                lngErrNum = m_objCommand.SelectMainProgram(strMainProgramFileName, strSubProgramFileName, strSystemSubtituteProgramFileName, strProgramName)

                'If the error occurs then read it from the communcation interface
                If lngErrNum < 0 Then
                    ' A message shorter than four characters makes Substring throw
                    ' ArgumentOutOfRangeException, which ends up in the Catch block.
                    strErrMsg = m_objCommand.GetLastErrorMsg
                    ' Implicit String-to-Integer conversion: a message starting "1234" gives 1234,
                    ' while a non-numeric prefix throws InvalidCastException into the Catch.
                    Dim errorCode As Integer = strErrMsg.Substring(0, 4)
                    ' Only a positive code replaces the return value; a prefix such as "0000"
                    ' gives 0, so the original negative return is what CheckErrorCode sees.
                    If errorCode > 0 Then
                        lngErrNum = errorCode
                    End If
                End If

                ' Whatever number survives, the command's own return or the code parsed from the
                ' message, is checked here, with 3001 as the error number for this step.
                CheckErrorCode(lngErrNum, lngBaseErrorNum + 1, strMessage)

            End SyncLock
        Catch ex As Exception
            ' Setting the flag before the handler runs lets LogMessage in Finally record this call
            ' as one that failed.
            blnLoggedError = True

            AllExceptionHandler(strMethod, strParamInf, ex, lngBaseErrorNum)
        Finally
            ' Runs on success and on failure, so every call is logged exactly once with its
            ' parameter text.
            LogMessage(strMethod, strParamInf, ApiLog.loggingRequestType.RequstOther, blnLoggedError)
        End Try

    End Sub

    ''' <summary>
    ''' Cancels the running program. Unlike the other methods, it checks that the error prefix is
    ''' numeric before converting it.
    ''' </summary>
    Public Sub CancelMainProgram()

        Const strMethod As String = "CancelMainProgram"
        Const lngBaseErrorNum As Integer = 3010
        Dim lngErrNum As Integer
        Dim strMessage As String
        Dim strErrMsg As String = ""
        Dim blnLoggedError As Boolean = False
        Dim strParamInf As String

        Try
            SyncLock m_objLock
                strParamInf += "("
                strParamInf += ") - "

                strMessage = String.Format("{0}", _
                                            "Cancel main program")

                ' ValidateControlType runs before any command is sent, and it uses the base number
                ' 3010.
                ValidateControlType(lngBaseErrorNum, strMessage)

                ' ProgramCancel takes no arguments; the result is handled by the three-way branch
                ' below.
                lngErrNum = m_objCommand.ProgramCancel()

                'If the error occurs then read it from the communication interface error
                Dim errorCode As Integer
                ' The branch has three outcomes: a numeric prefix becomes the error code; a
                ' message starting with "NC PROGRAM IS RUNNING" falls through to CheckErrorCode
                ' with the raw negative return; any other text is raised at once as 3011.
                If lngErrNum < 0 Then
                    strErrMsg = m_objCommand.GetLastErrorMsg
                    ' Testing with IsNumeric first means a text-only message does not hit the
                    ' InvalidCastException that the other methods would get from the conversion.
                    If IsNumeric(strErrMsg.Substring(0, 4).ToString()) Then
                        errorCode = strErrMsg.Substring(0, 4)
                        If errorCode > 0 Then
                            lngErrNum = errorCode
                        End If
                    Else
                        ' IndexOf = 0 means the upper-cased message starts with this text. If the
                        ' text appears later in the message, or not at all, ThrowAE is still
                        ' called.
                        If Not strErrMsg.ToUpper.IndexOf("NC PROGRAM IS RUNNING") = 0 Then
                            ThrowAE(lngBaseErrorNum + 1, strMessage, strErrMsg)
                        End If
                    End If
                End If

                ' Uses offset +2 (3012) so a failure found here is told apart from the
                ' text-message failure raised as 3011.
                CheckErrorCode(lngErrNum, lngBaseErrorNum + 2, strMessage)

            End SyncLock

        Catch ex As Exception
            blnLoggedError = True

            AllExceptionHandler(strMethod, strParamInf, ex, lngBaseErrorNum)
        Finally
            LogMessage(strMethod, strParamInf, ApiLog.loggingRequestType.RequstOther, blnLoggedError)
        End Try

    End Sub

    ''' <summary>
    ''' Left-side version of SelectMainProgram; it passes side flag 1 to SelectMainProgramVfoe,
    ''' while the right side passes 0.
    ''' </summary>
    Public Sub SelectMainProgramLSide(ByVal strMainProgramFileName As String, _
                                      Optional ByVal strSubProgramFileName As String = "", _
                                      Optional ByVal strSystemSubtituteProgramFileName As String = "", _
                                      Optional ByVal strProgramName As String = "")

        Const strMethod As String = "SelectMainProgramLSide"
        ' With base 3020, a failing command is reported to CheckErrorCode as 3021.
        Const lngBaseErrorNum As Integer = 3020
        Dim lngErrNum As Integer
        Dim strMessage As String
        Dim strErrMsg As String = ""
        Dim blnLoggedError As Boolean = False
        Dim strParamInf As String

        Try
            SyncLock m_objLock
                strParamInf += "("
                strParamInf += String.Format("strMainProgramFileName {0}", strMainProgramFileName.ToString())
                strParamInf += ", "
                strParamInf += String.Format("strSubProgramFileName {0}", strSubProgramFileName.ToString())
                strParamInf += ", "
                strParamInf += String.Format("strSystemSubstituteProgramFileName {0}", strSystemSubtituteProgramFileName.ToString())
                strParamInf += ", "
                strParamInf += String.Format("strProgramName {0}", strProgramName.ToString())
                strParamInf += ") - "

                strMessage = String.Format("Left machine - select main program file name = '{0}', sub program file name = '{1}', system subtitute program file name = '{2}', Program name ='{3}'", _
                                                    strMainProgramFileName, _
                                                    strSubProgramFileName, _
                                                    strSystemSubtituteProgramFileName, _
                                                    strProgramName)

                ValidateControlType(lngBaseErrorNum, strMessage)

                ' The last argument, Convert.ToSByte(1), picks the left side, matching "Left
                ' machine" in strMessage.
                lngErrNum = m_objCommand.SelectMainProgramVfoe( _
                                        strMainProgramFileName, _
                                        strSubProgramFileName, _
                                        strSystemSubtituteProgramFileName, _
                                        strProgramName, _
                                        Convert.ToSByte(1))

                'If the error occurs then read it from the communication interface
                If lngErrNum < 0 Then
                    strErrMsg = m_objCommand.GetLastErrorMsg
                    Dim errorCode As Integer = strErrMsg.Substring(0, 4)
                    If errorCode > 0 Then
                        lngErrNum = errorCode
                    End If
                End If

                ' Same error handling as SelectMainProgram, only under 3021.
                CheckErrorCode(lngErrNum, lngBaseErrorNum + 1, strMessage)

            End SyncLock
        Catch ex As Exception
            blnLoggedError = True

            AllExceptionHandler(strMethod, strParamInf, ex, lngBaseErrorNum)
        Finally
            LogMessage(strMethod, strParamInf, ApiLog.loggingRequestType.RequstOther, blnLoggedError)
        End Try

    End Sub

    ''' <summary>
    ''' Right-side version of SelectMainProgramLSide; the only differences are side flag 0, base
    ''' number 3030 and the "Right Machine" message.
    ''' </summary>
    Public Sub SelectMainProgramRSide(ByVal strMainProgramFileName As String, _
                                      Optional ByVal strSubProgramFileName As String = "", _
                                      Optional ByVal strSystemSubtituteProgramFileName As String = "", _
                                      Optional ByVal strProgramName As String = "")

        Const strMethod As String = "SelectMainProgramRSide"
        Const lngBaseErrorNum As Integer = 3030
        Dim lngErrNum As Integer
        Dim strMessage As String
        Dim strErrMsg As String = ""
        Dim blnLoggedError As Boolean = False
        Dim strParamInf As String

        Try
            SyncLock m_objLock
                strParamInf += "("
                strParamInf += String.Format("strMainProgramFileName {0}", strMainProgramFileName.ToString())
                strParamInf += ", "
                strParamInf += String.Format("strSubProgramFileName {0}", strSubProgramFileName.ToString())
                strParamInf += ", "
                strParamInf += String.Format("strSystemSubstituteProgramFileName {0}", strSystemSubtituteProgramFileName.ToString())
                strParamInf += ", "
                strParamInf += String.Format("strProgramName {0}", strProgramName.ToString())
                strParamInf += ") - "

                strMessage = String.Format("Right Machine - select main program file name = '{0}', sub program file name = '{1}', system subtitute program file name = '{2}', Program name ='{3}'", _
                                                    strMainProgramFileName, _
                                                    strSubProgramFileName, _
                                                    strSystemSubtituteProgramFileName, _
                                                    strProgramName)

                ValidateControlType(lngBaseErrorNum, strMessage)

                ' Convert.ToSByte(0) selects the right side.
                lngErrNum = m_objCommand.SelectMainProgramVfoe( _
                                        strMainProgramFileName, _
                                        strSubProgramFileName, _
                                        strSystemSubtituteProgramFileName, _
                                        strProgramName, _
                                        Convert.ToSByte(0))

                'If the error occurs then read it from the communication interface
                If lngErrNum < 0 Then
                    strErrMsg = m_objCommand.GetLastErrorMsg
                    Dim errorCode As Integer = strErrMsg.Substring(0, 4)
                    If errorCode > 0 Then
                        lngErrNum = errorCode
                    End If
                End If

                CheckErrorCode(lngErrNum, lngBaseErrorNum + 1, strMessage)

            End SyncLock
        Catch ex As Exception
            blnLoggedError = True

            AllExceptionHandler(strMethod, strParamInf, ex, lngBaseErrorNum)
        Finally
            LogMessage(strMethod, strParamInf, ApiLog.loggingRequestType.RequstOther, blnLoggedError)
        End Try

    End Sub

    ''' <summary>
    ''' Restarts at the given sequence. intOrderNumber defaults to 1 and is sent to the command as a
    ''' string, so 1 is passed as "1".
    ''' </summary>
    Public Sub SequenceRestart(ByVal strSequence As String, Optional ByVal intOrderNumber As Integer = 1)

        Const strMethod As String = "SequenceRestart"
        Const lngBaseErrorNum As Integer = 3040
        Dim lngErrNum As Integer
        Dim strMessage As String
        Dim strErrMsg As String = ""
        Dim blnLoggedError As Boolean = False
        Dim strParamInf As String

        Try
            SyncLock m_objLock
                strParamInf += "("
                strParamInf += String.Format("strSequence {0}", strSequence.ToString())
                strParamInf += ", "
                strParamInf += String.Format("intOrderNumber {0}", intOrderNumber.ToString())
                strParamInf += ") - "

                strMessage = String.Format("Perform sequence restart at sequence {0}, order number {1}", _
                                            strSequence.ToString(), _
                                            intOrderNumber.ToString())

                ' Unlike the other methods, only a return of exactly -1 triggers the message
                ' lookup below. Other negative values go straight to CheckErrorCode as 3042.
                lngErrNum = m_objCommand.RestartSequence(strSequence, intOrderNumber.ToString())

                'If the error occurs then read it from the communication interface
                If lngErrNum = -1 Then
                    ' The message is read again inside ThrowAE below, rather than reusing
                    ' strErrMsg.
                    strErrMsg = m_objCommand.GetLastErrorMsg
                    Dim errorCode As Integer = strErrMsg.Substring(0, 4)
                    If errorCode > 0 Then
                        ' A positive prefix is raised directly as 3041 with the command's error
                        ' text, instead of replacing lngErrNum.
                        ThrowAE(lngBaseErrorNum + 1, strMessage, m_objCommand.GetLastErrorMsg)
                    End If
                End If

                ' Reached with -1 still in lngErrNum when the prefix parses to zero or less, so
                ' that case is reported as 3042.
                CheckErrorCode(lngErrNum, lngBaseErrorNum + 2, strMessage)

            End SyncLock
        Catch ex As Exception
            blnLoggedError = True

            AllExceptionHandler(strMethod, strParamInf, ex, lngBaseErrorNum)
        Finally
            LogMessage(strMethod, strParamInf, ApiLog.loggingRequestType.RequstOther, blnLoggedError)
        End Try

    End Sub

    ''' <summary>
    ''' Selects a schedule program with no side argument and no ValidateControlType call, like
    ''' SelectMainProgram.
    ''' </summary>
    Public Sub SelectScheduleProgram(ByVal strScheduleProgramFileName As String)
        Dim strMessage As String
        Dim strErrMsg As String = ""
        Dim lngErrNum As Integer
        Dim strMethod As String = "SelectScheduleProgram"  'change this for each sub or function
        Const lngBaseErrorNum As Integer = 3050
        Dim blnLoggedError As Boolean = False
        Dim strParamInf As String

        Try
            SyncLock m_objLock
                strParamInf += "("
                strParamInf += String.Format("strScheduleProgramFileName {0}", strScheduleProgramFileName.ToString())
                strParamInf += ") - "

                strMessage = String.Format("select schedule program file name = '{0}'", _
                                            strScheduleProgramFileName)

                ' Error handling matches SelectMainProgram, with the failure reported as 3051.
                lngErrNum = m_objCommand.SelectScheduleProgram(strScheduleProgramFileName)

                'If the error occurs then read it from the communication interface
                If lngErrNum < 0 Then
                    strErrMsg = m_objCommand.GetLastErrorMsg
                    Dim errorCode As Integer = strErrMsg.Substring(0, 4)
                    If errorCode > 0 Then
                        lngErrNum = errorCode
                    End If
                End If

                CheckErrorCode(lngErrNum, lngBaseErrorNum + 1, strMessage)
            End SyncLock
        Catch ex As Exception
            blnLoggedError = True
            'pass in Byref incase the value of the parameter is changed in the exception handling routine.
            AllExceptionHandler(strMethod, strParamInf, ex, lngBaseErrorNum)

        Finally
            LogMessage(strMethod, strParamInf, ApiLog.loggingRequestType.RequstOther, blnLoggedError)
        End Try

    End Sub

    ''' <summary>
    ''' Right-side schedule selection: it validates the control type and then sends side flag 0,
    ''' reporting failures as 3061.
    ''' </summary>
    Public Sub SelectScheduleProgramRSide(ByVal strScheduleProgramFileName As String)
        Dim strMessage As String
        Dim strErrMsg As String = ""
        Dim lngErrNum As Integer
        Dim strMethod As String = "SelectScheduleProgramRSide"  'change this for each sub or function
        Const lngBaseErrorNum As Integer = 3060
        Dim blnLoggedError As Boolean = False
        Dim strParamInf As String

        Try
            SyncLock m_objLock
                strParamInf += "("
                strParamInf += String.Format("strScheduleProgramFileName {0}", strScheduleProgramFileName.ToString())
                strParamInf += ") - "

                strMessage = String.Format("select schedule program file name = '{0}' for R Side", _
                                            strScheduleProgramFileName)

                ' Runs before the command, so a rejection here means no schedule program is sent.
                ValidateControlType(lngBaseErrorNum, strMessage)

                ' Side flag 0 is the same value SelectMainProgramRSide uses for the right side.
                lngErrNum = m_objCommand.SelectScheduleProgramVfoe(strScheduleProgramFileName, Convert.ToSByte(0))

                'If the error occurs then read it from the communication interface
                If lngErrNum < 0 Then
                    strErrMsg = m_objCommand.GetLastErrorMsg
                    Dim errorCode As Integer = strErrMsg.Substring(0, 4)
                    If errorCode > 0 Then
                        lngErrNum = errorCode
                    End If
                End If

                CheckErrorCode(lngErrNum, lngBaseErrorNum + 1, strMessage)
            End SyncLock
        Catch ex As Exception
            blnLoggedError = True
            'pass in Byref incase the value of the parameter is changed in the exception handling routine.
            AllExceptionHandler(strMethod, strParamInf, ex, lngBaseErrorNum)

        Finally
            LogMessage(strMethod, strParamInf, ApiLog.loggingRequestType.RequstOther, blnLoggedError)
        End Try

    End Sub

    ''' <summary>
    ''' Left-side counterpart of SelectScheduleProgramRSide, using side flag 1 and base 3070.
    ''' </summary>
    Public Sub SelectScheduleProgramLSide(ByVal strScheduleProgramFileName As String)
        Dim strMessage As String
        Dim strErrMsg As String = ""
        Dim lngErrNum As Integer
        Dim strMethod As String = "SelectScheduleProgramLSide"  'change this for each sub or function
        Const lngBaseErrorNum As Integer = 3070
        Dim blnLoggedError As Boolean = False
        Dim strParamInf As String

        Try
            SyncLock m_objLock
                strParamInf += "("
                strParamInf += String.Format("strScheduleProgramFileName {0}", strScheduleProgramFileName.ToString())
                strParamInf += ") - "

                strMessage = String.Format("select schedule program file name = '{0}' for L Side", _
                                            strScheduleProgramFileName)

                ValidateControlType(lngBaseErrorNum, strMessage)

                ' Convert.ToSByte(1) selects the left side, matching "for L Side" in strMessage.
                lngErrNum = m_objCommand.SelectScheduleProgramVfoe(strScheduleProgramFileName, Convert.ToSByte(1))

                'If the error occurs then read it from the communication interface
                If lngErrNum < 0 Then
                    strErrMsg = m_objCommand.GetLastErrorMsg
                    Dim errorCode As Integer = strErrMsg.Substring(0, 4)
                    If errorCode > 0 Then
                        lngErrNum = errorCode
                    End If
                End If

                ' A failing left-side selection is reported as 3071.
                CheckErrorCode(lngErrNum, lngBaseErrorNum + 1, strMessage)
            End SyncLock
        Catch ex As Exception
            blnLoggedError = True
            'pass in Byref incase the value of the parameter is changed in the exception handling routine.
            AllExceptionHandler(strMethod, strParamInf, ex, lngBaseErrorNum)

        Finally
            LogMessage(strMethod, strParamInf, ApiLog.loggingRequestType.RequstOther, blnLoggedError)
        End Try

    End Sub

End Class
End Namespace
