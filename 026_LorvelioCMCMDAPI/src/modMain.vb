Imports Lorvelio.Licensing

''' <summary>
''' Module state is shared by every class in the library. m_strClassId holds the class id from the
''' most recent ValidateDependencyFiles call and feeds every ThrowAE error code.
''' </summary>
Module modMain
#Region " - Global Constants Declarations - "
    Private m_objLicenseMgr As CLicenseMgr

    Private Const m_strOCJCommandAPILib As String = "C:\OSP-P\VOLANTE\CRAD\MCMDAPI.EXE"
    Private Const m_strOCJSoftswitchILib As String = "C:\OSP-P\VOLANTE\Softswitch.EXE"
    Private Const m_strOCJMCLib As String = "C:\OSP-P\VOLANTE\IMAGES\MC.dll"
    ''' <summary>
    ''' These equal the minimum versions hard-coded in ValidateDependencyFiles, which does not read
    ''' these constants.
    ''' </summary>
    Public Const m_strCMDAPIVersion As String = "1.0.2.0"
    Public Const m_strSoftwitchVersion As String = "1.0.1.2"

    Dim m_strClassId As String

    Public Const REQUIRE_NC_VERSION_9999_9999_9999_9999 As Integer = 0
    Public Const REQUIRE_NC_VERSION_1_0_0_11 As Integer = 1
    Public Const REQUIRE_NC_VERSION_41_1_0_0 As Integer = 2
    Public Const REQUIRE_NC_VERSION_43_1_0_0 As Integer = 3
    Public Const REQUIRE_SOFTSWITCH_VERSION_1_0_1_2 As Integer = 4

    Public Const FUNCTION_OK As Integer = 0
    Public Const FUNCTION_FAIL As Integer = -1
#End Region

#Region " - Global Constants Declarations - "
    'Debug
    Public g_strLoggingServiceDatabasePath As String = "D:\Program Files\Lorvelio\LoggingService\"

    'Constants
    Public LIBRARY_NAME As String = "MCMDAPI"
    ''' <summary>
    ''' This is the part after the leading E in every ThrowAE error code.
    ''' </summary>
    Public LIBRARY_ID As String = "0103"

    ''' <summary>
    ''' One id per class, passed by each class to its base constructor; CProgram, for example, uses
    ''' 013.
    ''' </summary>
    Public MODMAIN_CLASS_ID As String = "001"
    Public CATC_CLASS_ID As String = "010"
    Public CMACHINE_CLASS_ID As String = "011"
    Public CMOPTOOL_CLASS_ID As String = "012"
    Public CPROGRAM_CLASS_ID As String = "013"
    Public CSIMULATION_CLASS_ID As String = "014"
    Public CSPEC_CLASS_ID As String = "015"
    Public CTOOLS_CLASS_ID As String = "016"
    Public CVIEWS_CLASS_ID As String = "017"
    Public CATC_2_CLASS_ID As String = "018"
    Public CATCPANEL_CLASS_ID As String = "019"
#End Region
#Region " - Global Variables Declarations - "
    ''' <summary> 
    ''' If True, use "LoggingName" (must be defined in the LoggingService database) to log.
    ''' If False, use "Class Name" to log.
    ''' </summary>
    Public g_strLoggingName As String = ""
#End Region
    ''' <summary>
    ''' Validates the dependency files performs the following:
    ''' 1. Checks for file's existence.
    ''' 2. Checks for file's version.
    ''' </summary>
    Public Sub ValidateDependencyFiles(ByVal strClassID As String)
        ' Throws ApplicationException if either controller file is missing or older than its
        ' minimum. Otherwise its only effect is recording the class id.
        Dim strFunctionName As String = "ValidateDependencyFiles"
        Dim strErrorMessage As String = ""
        Dim strLogMessage As String = ""
        Dim intErrorCode As Integer
        Dim blnExceptionCaught As Boolean = False

        Try
            intErrorCode = 1010

            'Initialize member's data...
            m_strClassId = strClassID

            'Check required files...
            Call CheckFileVersion(LocalPath(modMain.m_strOCJCommandAPILib), 1, 0, 2, 0, True)
            Call CheckFileVersion(LocalPath(modMain.m_strOCJSoftswitchILib), 1, 0, 1, 2, True)
        Catch ex As ApplicationException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' A drive path such as C:\OSP-P\... is looked up below the folder named by the
    ''' LORVELIO_DRIVE_ROOT setting (environment), as &lt;root&gt;/C/OSP-P/...; without it the path stays.
    ''' </summary>
    Friend Function LocalPath(ByVal strPath As String) As String
        Dim strRoot As String = Environment.GetEnvironmentVariable("LORVELIO_DRIVE_ROOT")
        If String.IsNullOrEmpty(strRoot) OrElse strPath.Length < 3 OrElse strPath(1) <> ":"c Then
            Return strPath
        End If
        Return IO.Path.Combine(strRoot, strPath.Substring(0, 1).ToUpperInvariant() & strPath.Substring(2).Replace("\"c, "/"c))
    End Function
    ''' <summary> 
    ''' This function checks whether a dll and file version is correct for use or 
    ''' not.
    ''' </summary>
    ''' <param name="strFilePath">strFilePath - Flle path and name</param>
    ''' <param name="intMajor">intMajor - Major version value</param>
    ''' <param name="intMinor">intMinor - Minor version value</param>
    ''' <param name="intBuild">intBuild - Build version value</param>
    ''' <param name="blnCheckVerion">blnCheckVerion - If true, the function second checks 
    ''' version; otherwise, the function doesn't check version.</param>
    ''' <param name="blnLessThan">blnLessThan - If true, the version value 
    ''' must be less than or equal to intMajor, intMinor and intBuild; otherwise, the version value must
    ''' be greater than or equal to intMajor, intMinor and intBuild</param>
    ''' <remarks></remarks>
    Private Sub CheckFileVersion(ByVal strFilePath As String, ByRef intMajor As Integer, ByRef intMinor As Integer, _
                                 ByRef intBuild As Integer, ByRef intRevision As Integer, _
                                 Optional ByVal blnCheckVerion As Boolean = False, _
                                 Optional ByVal blnLessThan As Boolean = False)
        Dim strReturn As String = ""
        Dim strLogMessage As String = ""
        Dim strFunctionName As String = "CheckFileVersion"
        Dim strErrorMessage As String = ""
        Dim blnExceptionCaught As Boolean = False
        Dim blnFileCheckVersionResults As Boolean
        Dim intErrorCode As Integer

        Try
            intErrorCode = 100

            Dim objVersionInfo As FileVersionInfo
            Dim intFileMajorPart As Integer
            Dim intFileMinorPart As Integer
            Dim intFileBuildPart As Integer
            Dim intFilePrivatePart As Integer

            objVersionInfo = Nothing

            ' ThrowAE always throws, so after this block the file exists and objVersionInfo is
            ' set.
            If IO.File.Exists(strFilePath) Then
                objVersionInfo = FileVersionInfo.GetVersionInfo(strFilePath)
                blnFileCheckVersionResults = True
            Else
                strReturn = String.Format("File not found")
                ThrowAE(strLogMessage, strReturn)
            End If

            If blnCheckVerion Then
                If blnLessThan = False Then
                    ' The message is built in advance and used only if the comparison fails.
                    strErrorMessage = String.Format("Lorvelio.CLCMDAPI.dll requires {0} must have version {1} or above", strFilePath, String.Format("{0}.{1}.{2}.{3}", intMajor.ToString, intMinor.ToString, intBuild.ToString, intRevision.ToString))
                    intFileMajorPart = objVersionInfo.FileMajorPart
                    intFileMinorPart = objVersionInfo.FileMinorPart
                    intFileBuildPart = objVersionInfo.FileBuildPart
                    intFilePrivatePart = objVersionInfo.FilePrivatePart

                    If intFileMajorPart > intMajor Then
                        blnFileCheckVersionResults = True
                    ElseIf intFileMajorPart < intMajor Then
                        blnFileCheckVersionResults = False
                    ElseIf intFileMinorPart > intMinor Then
                        blnFileCheckVersionResults = True
                    ElseIf intFileMinorPart < intMinor Then
                        blnFileCheckVersionResults = False
                    ElseIf intFileBuildPart > intBuild Then
                        blnFileCheckVersionResults = True
                    ElseIf intFileBuildPart < intBuild Then
                        blnFileCheckVersionResults = False
                    ElseIf intFilePrivatePart > intRevision Then
                        blnFileCheckVersionResults = True
                    ElseIf intFilePrivatePart < intRevision Then
                        blnFileCheckVersionResults = False
                    Else
                        blnFileCheckVersionResults = True
                    End If
                Else
                    strErrorMessage = String.Format("Lorvelio.CLCMDAPI.dll requires {0} must have version {1} or less", strFilePath, String.Format("{0}.{1}.{2}.{3}", intMajor.ToString, intMinor.ToString, intBuild.ToString, intRevision.ToString))
                    intFileMajorPart = objVersionInfo.FileMajorPart
                    intFileMinorPart = objVersionInfo.FileMinorPart
                    intFileBuildPart = objVersionInfo.FileBuildPart
                    intFilePrivatePart = objVersionInfo.FilePrivatePart

                    If intFileMajorPart > intMajor Then
                        blnFileCheckVersionResults = False
                    ElseIf intFileMajorPart < intMajor Then
                        blnFileCheckVersionResults = True
                    ElseIf intFileMinorPart > intMinor Then
                        blnFileCheckVersionResults = False
                    ElseIf intFileMinorPart < intMinor Then
                        blnFileCheckVersionResults = True
                    ElseIf intFileBuildPart > intBuild Then
                        blnFileCheckVersionResults = False
                    ElseIf intFileBuildPart < intBuild Then
                        blnFileCheckVersionResults = True
                    ElseIf intFilePrivatePart > intRevision Then
                        blnFileCheckVersionResults = False
                    ElseIf intFilePrivatePart <= intRevision Then
                        blnFileCheckVersionResults = True
                    End If
                End If
            End If

            ' With blnCheckVerion False, the result is still True from the existence check.
            If Not blnFileCheckVersionResults Then
                'Throw the exception if the version is invalid...
                Throw New ApplicationException(strErrorMessage)
            End If
        Catch ex As ApplicationException
            ' ApplicationExceptions from ThrowAE or a failed comparison keep their message.
            ' Anything else, for example from FileVersionInfo, is wrapped with this method's name.
            Throw ex
        Catch ex As Exception
            Throw New ApplicationException(String.Format("Exception occurs in CheckFileVersion() - {0}", ex.Message))
        End Try
    End Sub
    ''' <summary> 
    ''' This function checks whether a dll and file version is correct for use 
    ''' or not.
    ''' </summary>
    ''' <param name="strFilePath">strFilePath - Flle path and name</param>
    ''' <remarks></remarks>
    Private Sub CheckExistFile(ByVal strFilePath As String)
        ' A missing file makes ThrowAE throw with "Cannot find file" and the path. Other errors
        ' are wrapped as "Invalid file name & path".
        Dim strReturn As String = ""
        Dim strLogMessage As String = ""
        Dim strFunctionName As String = "CheckExistFile"
        Dim strErrorMessage As String = ""
        Dim blnExceptionCaught As Boolean = False
        Dim blnFileExistResults As Boolean
        Dim intErrorCode As Integer

        Try
            intErrorCode = 110

            'Make sure if this file is already exist...
            If IO.File.Exists(strFilePath) Then
                blnFileExistResults = True
            Else
                strReturn = String.Format("Cannot find file {0}", strFilePath)
                ThrowAE(strLogMessage, strReturn)
            End If

            'Throw exception if the file doesn't exist...
            If Not blnFileExistResults Then
                Throw New ApplicationException(strReturn)
            End If
        Catch ex As ApplicationException
            Throw ex
        Catch ex As Exception
            Throw New ApplicationException(String.Format("Invalid file name & path - {0}", ex.Message))
        End Try
    End Sub
    ''' <summary> 
    ''' This function gets a file version
    ''' </summary>
    ''' <param name="strFilePath">strFilePath - File path and name</param>
    ''' <remarks></remarks>
    Private Function GetFileVersion(ByVal strFilePath As String) As String
        Dim strLogMessage As String = ""
        Dim strFunctionName As String = "Function"
        Dim strErrorMessage As String = ""
        Dim intErrorCode As Integer
        Dim blnExceptionCaught As Boolean = False
        Dim blnFileExistResults As Boolean

        Try
            intErrorCode = 120

            Dim objVersionInfo As FileVersionInfo
            Dim intFileMajorPart As Integer
            Dim intFileMinorPart As Integer
            Dim intFileBuildPart As Integer
            Dim intFilePrivatePart As Integer

            objVersionInfo = Nothing

            If IO.File.Exists(strFilePath) Then
                objVersionInfo = FileVersionInfo.GetVersionInfo(strFilePath)
                blnFileExistResults = True
            Else
                strErrorMessage = String.Format("File not found")
                ThrowAE(strLogMessage, strErrorMessage)
            End If

            intFileMajorPart = objVersionInfo.FileMajorPart
            intFileMinorPart = objVersionInfo.FileMinorPart
            intFileBuildPart = objVersionInfo.FileBuildPart
            intFilePrivatePart = objVersionInfo.FilePrivatePart

            'Return...
            Return String.Format("{0}.{1}.{2}.{3}", intFileMajorPart.ToString, intFileMinorPart.ToString, intFileBuildPart.ToString, intFilePrivatePart.ToString)
        Catch ex As ApplicationException
            Throw ex
        Catch ex As Exception
            Throw New ApplicationException(String.Format("Exception occurs in GetFileVersion() - {0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Throws new application exception - general purpose
    ''' </summary>
    ''' <param name="strMessage"></param>
    ''' <param name="strError"></param>
    ''' <remarks></remarks>
    Public Sub ThrowAE(ByVal strMessage As String, ByVal strError As String)
        ' Always throws an ApplicationException with the message "<code> Failed to <strMessage> -
        ' <strError>". The code part always uses error number 0.
        Dim strMsgText As String = ""
        Dim strNewMessage As String = ""

        strMsgText = GetErrorCode(0)
        strNewMessage = String.Format("{0} Failed to {1} - {2}", strMsgText, strMessage, strError)
        Throw New ApplicationException(strNewMessage)
    End Sub
    ''' <summary> 
    ''' This function gets Error code.
    ''' </summary>
    ''' <param name="intErrorCode">intErrorCode - Error code</param>
    ''' <returns>Error code</returns>
    ''' <remarks></remarks>
    Private Function GetErrorCode(ByVal intErrorCode As Integer) As String
        ' The code is E, then LIBRARY_ID, then m_strClassId as last set by
        ' ValidateDependencyFiles, then the number.
        Return String.Format("E{0}{1}{2:0000}", LIBRARY_ID, m_strClassId, intErrorCode)
    End Function
End Module
