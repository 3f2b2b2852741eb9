' Selects a main or schedule program through the class's command object and feeds the result into
' the class's error handling and logging. Each method builds a text of its arguments and calls the
' command while holding m_objLock, so the call and the following error-message read are not
' interleaved with another locked call. On a negative result it reads the last error message to
' recover a more specific code from the message's first four characters. The code then goes to
' CheckErrorCode with the method name, any exception goes to AllExceptionHandler, and LogMessage
' runs last in every case.
Imports Lorvelio.CGCMDAPI.Enumerations

Namespace CommandAPI
    Partial Class CProgram

#Region "Methods"
        ''' <summary>
        ''' This overload passes a logging name to the base and writes no log entry, unlike the
        ''' parameterless constructor.
        ''' </summary>
        Public Sub New(ByVal strLoggingName As String)
            MyBase.New(CPROGRAM_CLASS_ID, "CProgram", strLoggingName)
            Dim strMethodName As String = ""
            Dim strLogMset As String = ""
            Dim strMainMessage As String = "New"
            Dim strErrorMessage As String = ""
            Dim strExternalMessage As String = ""
            Dim blnError As Boolean = False
        End Sub


        Public Sub SelectMainProgram(ByVal strMainProgramFileName As String, _
                                     Optional ByVal strSubProgramFileName As String = "", _
                                     Optional ByVal strSystemSubtituteProgramFileName As String = "", _
                                     Optional ByVal strProgramName As String = "")
            Dim strMethodName As String = ""
            Dim strLogMset As String = ""
            Dim strMainMessage As String = "SelectMainProgram"
            Dim strErrorMessage As String = ""
            Dim strExternalMessage As String = ""
            ' Nothing for an Int32 is 0, so intReturn holds zero until the command returns.
            Dim intReturn As Int32 = Nothing
            Dim blnError As Boolean = False
            Try
                SyncLock (m_objLock)

                    strLogMset = strLogMset & "("
                    ' ToString on a Nothing argument throws, which skips the command call and ends
                    ' in the outer Catch with only the log text built so far.
                    strLogMset = strLogMset & String.Format("strMainProgramFileName {0}", strMainProgramFileName.ToString)
                    strLogMset = strLogMset & ", "
                    strLogMset = strLogMset & String.Format("strSubProgramFileName {0}", strSubProgramFileName.ToString)
                    strLogMset = strLogMset & ", "
                    strLogMset = strLogMset & String.Format("strSystemSubstituteProgramFileName {0}", strSystemSubtituteProgramFileName.ToString)
                    strLogMset = strLogMset & ", "
                    strLogMset = strLogMset & String.Format("strProgramName {0}", strProgramName.ToString)
                    strLogMset = strLogMset & ")"
                    strLogMset = strLogMset & " - "
                    ' strMethodName becomes the method name followed by the argument list, e.g.
                    ' "SelectMainProgram(strMainProgramFileName A.MIN, strSubProgramFileName ,
                    ' ...) - ".
                    strMethodName = String.Format("{0}{1}", strMainMessage, strLogMset)
                    intReturn = m_objCommand.SelectMainProgram(strMainProgramFileName, strSubProgramFileName, strSystemSubtituteProgramFileName, strProgramName)

                    If intReturn < 0 Then
                        strErrorMessage = m_objCommand.GetLastErrorMsg()
                        Try
                            ' Takes the first four characters as a number, so a message beginning
                            ' "2150" turns -1 into 2150. A message shorter than four characters or
                            ' with a non-numeric prefix throws, which is ignored here and keeps
                            ' the negative code. A prefix that parses to zero or less, such as
                            ' "-001", also keeps it.
                            Dim intError As Int32 = CInt(strErrorMessage.Substring(0, 4))
                            If intError > 0 Then intReturn = intError
                        Catch ex As Exception
                        End Try
                    End If
                    CheckErrorCode(intReturn, strMethodName)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(strMainMessage, strLogMset, ex)
            Finally
                ' Runs after success, a handled exception or a checked error alike, logging at
                ' logSet level with blnError telling whether the Catch ran.
                LogMessage(strMainMessage, strLogMset, strExternalMessage, LoggingLevelEnum.logSet, blnError)
            End Try
        End Sub

        Public Sub SelectScheduleProgram(ByVal strScheduleProgramFileName As String)
            Dim strMethodName As String = ""
            Dim strLogMset As String = ""
            Dim strMainMessage As String = "SelectScheduleProgram"
            Dim strErrorMessage As String = ""
            Dim intErrorNo As Int32 = 3020
            Dim strExternalMessage As String = ""
            Dim intReturn As Int32 = Nothing
            Dim blnError As Boolean = False
            Try
                SyncLock (m_objLock)

                    strLogMset = strLogMset & "("
                    strLogMset = strLogMset & String.Format("strScheduleProgramFileName {0}", strScheduleProgramFileName.ToString)
                    strLogMset = strLogMset & ")"
                    strLogMset = strLogMset & " - "
                    strMethodName = String.Format("{0}{1}", strMainMessage, strLogMset)
                    intReturn = m_objCommand.SelectScheduleProgram(strScheduleProgramFileName)

                    If intReturn < 0 Then
                        ' Same recovery as in SelectMainProgram: the message's four-character
                        ' numeric prefix replaces the negative code only when it parses to a
                        ' positive number.
                        strErrorMessage = m_objCommand.GetLastErrorMsg()
                        Try
                            Dim intError As Int32 = CInt(strErrorMessage.Substring(0, 4))
                            If intError > 0 Then intReturn = intError
                        Catch ex As Exception
                        End Try
                    End If
                    CheckErrorCode(intReturn, strMethodName)
                End SyncLock
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(strMainMessage, strLogMset, ex)
            Finally
                LogMessage(strMainMessage, strLogMset, strExternalMessage, LoggingLevelEnum.logSet, blnError)
            End Try
        End Sub

#End Region

    End Class
End Namespace
