' Selects a main program by file name, optional subprogram and program name through the class's
' command object, holding m_objLock across the call and the following error-message read. A
' negative return is replaced, when possible, by a positive number parsed from the first four
' characters of the last error message, and is then passed to CheckErrorCode. Exceptions go to
' AllExceptionHandler, and LogMessage always logs at logSet level.
Imports Lorvelio.CGCMDAPI.Enumerations
Namespace CommandAPI
    Partial Class CProgram

#Region "Methods"


        ''' <summary>
        ''' This is a private variant with a subfolder argument. It logs under the name
        ''' "SelectMainProgram", so its entries can't be told apart from the public method's by
        ''' name. The grinder command takes no subfolder, so strSubFolderPath is only logged, and
        ''' the system substitute program stays empty.
        ''' </summary>
        Private Sub SelectProgram(ByVal strMainProgram As String, _
                                  Optional ByVal strSubProgram As String = "", _
                                  Optional ByVal strProgramName As String = "", _
                                  Optional ByVal strSubFolderPath As String = "")

            Dim strMethodName As String = ""
            Dim strLogMset As String = ""
            Dim strMainMessage As String = "SelectMainProgram"
            Dim strErrorMessage As String = ""
            Dim intErrorNo As Int32 = Nothing
            Dim strExternalMessage As String = ""
            Dim intReturn As Int32 = Nothing
            Dim blnError As Boolean = False
            Try
                SyncLock (m_objLock)

                    strLogMset = strLogMset & "("
                    strLogMset = strLogMset & String.Format("strMainProgram {0}", strMainProgram.ToString)
                    strLogMset = strLogMset & ", "
                    strLogMset = strLogMset & String.Format("strSubProgram {0}", strSubProgram.ToString)
                    strLogMset = strLogMset & ", "
                    strLogMset = strLogMset & String.Format("strProgramName {0}", strProgramName.ToString)
                    strLogMset = strLogMset & ", "
                    ' Unlike the other arguments, strSubFolderPath is formatted without ToString,
                    ' so Nothing here does not throw and is written as an empty value.
                    strLogMset = strLogMset & String.Format("strSubFolderPath {0}", strSubFolderPath)
                    strLogMset = strLogMset & ")"
                    strLogMset = strLogMset & " - "
                    strMethodName = String.Format("{0}{1}", strMainMessage, strLogMset)
                    intReturn = m_objCommand.SelectMainProgram(strMainProgram, strSubProgram, strProgramName:=strProgramName)

                    If intReturn < 0 Then
                        strErrorMessage = m_objCommand.GetLastErrorMsg()
                        Try
                            ' For example, a message starting "3021" turns -1 into 3021. A short
                            ' or non-numeric prefix throws inside the inner Try and leaves the
                            ' negative code.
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
