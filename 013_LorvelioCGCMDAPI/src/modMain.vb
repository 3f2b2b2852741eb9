Imports Lorvelio.Licensing
Imports Lorvelio.IO
Imports System.IO
Imports Lorvelio.CGCMDAPI.CommandAPI
Imports System.Reflection
Imports Lorvelio.FlexNet.Net4

''' <summary>
''' As a Module, every field below exists once per process, so m_strClassId and the public settings
''' are shared by all code that uses them.
''' </summary>
Module modMain

#Region "Variables"

    Private m_objLicenseMgr As CLicenseMgr
    ''' <summary>
    ''' Public and writable, so other code can replace this default folder at run time; the value
    ''' keeps its trailing backslash.
    ''' </summary>
    Public g_strLoggingServiceDatabasePath As String = "D:\Program Files\Lorvelio\LoggingService\"
    Public LIBRARY_NAME As String = "MCMDAPI"
    ''' <summary>
    ''' LIBRARY_ID and the class IDs below are the fixed-width parts of the codes built by
    ''' GetErrorCode.
    ''' </summary>
    Public LIBRARY_ID As String = "0103"
    ''' <summary>
    ''' Each class ID is three digits and GetErrorCode inserts it as is, without padding, so an ID
    ''' of another length changes the width of every code built with it.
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
    Public g_strLoggingName As String = ""
    ''' <summary>
    ''' These absolute paths are checked by ValidateDependencyFiles. A missing file there stops
    ''' validation with an ApplicationException.
    ''' </summary>
    Private Const m_strOCJCommandAPILib As String = "C:\OSP-P\VOLANTE\CRAD\GCMDAPI.EXE"
    ''' <summary>
    ''' Both dependency paths sit under the same C:\OSP-P\VOLANTE folder and reach File.Exists only
    ''' after LocalPath may have moved them under another root.
    ''' </summary>
    Private Const m_strOCJSoftswitchILib As String = "C:\OSP-P\VOLANTE\Softswitch.EXE"
    ''' <summary>
    ''' Set by ValidateDependencyFiles and read by GetErrorCode; it holds one value, so the most
    ''' recent validation call decides the class part of later codes.
    ''' </summary>
    Private m_strClassId As String

#End Region

#Region "Versioning Constant"
    ''' <summary>
    ''' Numbered 0 to 3 here and continued with 4 by REQUIRE_SOFTSWITCH_VERSION_1_0_1_2, so the five
    ''' requirement constants have distinct values.
    ''' </summary>
    Public Const REQUIRE_NC_VERSION_9999_9999_9999_9999 As Integer = 0
    Public Const REQUIRE_NC_VERSION_1_0_0_11 As Integer = 1
    Public Const REQUIRE_NC_VERSION_41_1_0_0 As Integer = 2
    Public Const REQUIRE_NC_VERSION_43_1_0_0 As Integer = 3

    ''' <summary>
    ''' ValidateDependencyFiles passes 1, 0, 0, 0 as literals rather than this string, so editing it
    ''' alone leaves the required command API version unchanged.
    ''' </summary>
    Public Const m_strCMDAPIVersion As String = "1.0.0.0"

    Public Const REQUIRE_SOFTSWITCH_VERSION_1_0_1_2 As Integer = 4
    ''' <summary>
    ''' Likewise the Softswitch check uses the literals 1, 0, 1, 2, not this string.
    ''' </summary>
    Public Const m_strSoftwitchVersion As String = "1.0.1.2"

#End Region

    ''' <summary>
    ''' This throws an ApplicationException if either dependency is missing or below its minimum
    ''' version. The command API file is checked first, so a failure there skips the Softswitch
    ''' check.
    ''' </summary>
    Public Sub ValidateDependencyFiles(ByVal strClassID As String)
        Dim strErrorMessage As String = ""
        Dim strPrefixMessage As String = ""
        Dim strMainMessage As String = ""
        Dim strGeneralMessage As String = "ValidateDependencyFiles"
        Dim strExternalMessage As String = ""
        Dim intErrorNo As Integer = 1010
        Dim blnError As Boolean = False
        Dim strCMMessage As String = ""

        Try
            ' Stored before any check, so GetErrorCode uses the caller's class id.
            m_strClassId = strClassID

            ' LocalPath runs first, so with LORVELIO_DRIVE_ROOT set the relocated copy is checked;
            ' True turns on the version test, here a minimum of 1.0.0.0.
            CheckFileVersion(LocalPath(m_strOCJCommandAPILib), 1, 0, 0, 0, True)
            CheckFileVersion(LocalPath(m_strOCJSoftswitchILib), 1, 0, 1, 2, True, False)

        Catch ex As ApplicationException
            ' Both handlers rethrow the same object, so the ApplicationException from
            ' CheckFileVersion reaches the caller with its message unchanged.
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#Region "Other Functions/Subroutines"

    ''' <summary>
    ''' A drive path such as C:\OSP-P\... is looked up below the folder named by the
    ''' LORVELIO_DRIVE_ROOT setting (environment), as &lt;root&gt;/C/OSP-P/...; without it the path stays.
    ''' </summary>
    Friend Function LocalPath(ByVal strPath As String) As String
        Dim strRoot As String = Environment.GetEnvironmentVariable("LORVELIO_DRIVE_ROOT")
        ' OrElse stops at the first true test, so without a root strPath is never inspected. With
        ' a root, relative and UNC paths have no colon at index 1 and come back unchanged.
        If String.IsNullOrEmpty(strRoot) OrElse strPath.Length < 3 OrElse strPath(1) <> ":"c Then
            Return strPath
        End If
        ' Dropping the colon keeps the second argument unrooted, so Path.Combine appends it under
        ' strRoot instead of returning it alone. For example, c:\OSP-P\a.exe becomes C/OSP-P/a.exe
        ' below the root, with the drive letter upper-cased.
        Return Path.Combine(strRoot, strPath.Substring(0, 1).ToUpperInvariant() & strPath.Substring(2).Replace("\"c, "/"c))
    End Function

    ''' <summary>
    ''' Without blnCheckVerion only existence is checked. Otherwise fields are compared in order
    ''' major, minor, build, private part, and the first field that differs decides.
    ''' </summary>
    Private Sub CheckFileVersion(ByVal strFilePath As String, _
                 ByRef intMajor As Integer, _
                 ByRef intMinor As Integer, _
                 ByRef intBuild As Integer, _
                 ByRef intRevision As Integer, _
                 Optional ByVal blnCheckVerion As Boolean = False, _
                 Optional ByVal blnLessThan As Boolean = False)
        Dim strErrMsg As String = ""
        Dim strPreFix As String = ""
        Dim strMainMessage As String = ""
        Dim strGeneralMsg As String = "CheckFileVersion"
        Dim strExternalMsg As String = ""
        Dim blnError As Boolean = False
        Dim blnIsValid As Boolean = False
        Dim fviVersionInfo As FileVersionInfo
        ' The applied* locals hold the file's version parts. The four ByRef minimum parameters are
        ' only read, never assigned, so callers' values are left as passed.
        Dim intAppliedVersionMajor As Integer
        Dim intAppliedVersionMinor As Integer
        Dim intAppliedVersionBuild As Integer
        Dim intAppliedVersionRevision As Integer
        Dim strAppliedVersion As String

        Try
            ' A missing file throws here through ThrowAE, so fviVersionInfo is always set
            ' before the comparison reads it.
            If File.Exists(strFilePath) = True Then
                fviVersionInfo = FileVersionInfo.GetVersionInfo(strFilePath)
                ' Setting blnIsValid here means an existing file passes the final test when
                ' blnCheckVerion is False and no comparison runs.
                blnIsValid = True
            Else
                strErrMsg = String.Format("File not found at {0}", strFilePath)
                ThrowAE(strMainMessage, strErrMsg)
            End If

            If blnCheckVerion = True Then

                If blnLessThan = False Then
                    strAppliedVersion = String.Format("{0}.{1}.{2}.{3}", _
                                            intMajor.ToString(), _
                                            intMinor.ToString(), _
                                            intBuild.ToString(), _
                                            intRevision.ToString())

                    ' The message is built before comparing so it is ready if the check fails.
                    strErrMsg = String.Format("Lorvelio.CLCMDAPI.dll requires {0} must have version {1} or above", _
                                                strFilePath, _
                                                strAppliedVersion)

                    intAppliedVersionMajor = fviVersionInfo.FileMajorPart()
                    intAppliedVersionMinor = fviVersionInfo.FileMinorPart()
                    intAppliedVersionBuild = fviVersionInfo.FileBuildPart()
                    intAppliedVersionRevision = fviVersionInfo.FilePrivatePart()

                    If intAppliedVersionMajor > intMajor Then
                        blnIsValid = True
                    ElseIf intAppliedVersionMajor < intMajor Then
                        blnIsValid = False
                    ElseIf intAppliedVersionMinor > intMinor Then
                        blnIsValid = True
                    ElseIf intAppliedVersionMinor < intMinor Then
                        blnIsValid = False
                    ElseIf intAppliedVersionBuild > intBuild Then
                        blnIsValid = True
                    ElseIf intAppliedVersionBuild < intBuild Then
                        blnIsValid = False
                    ElseIf intAppliedVersionRevision > intRevision Then
                        blnIsValid = True
                    ElseIf intAppliedVersionRevision < intRevision Then
                        blnIsValid = False
                    Else
                        ' All four parts are equal, so a file exactly at the minimum is accepted.
                        blnIsValid = True
                    End If

                Else

                    ' This is the maximum check and mirrors the branch above: the first higher
                    ' part fails and the first lower part passes.
                    strAppliedVersion = String.Format("{0}.{1}.{2}.{3}", _
                                            intMajor.ToString(), _
                                            intMinor.ToString(), _
                                            intBuild.ToString(), _
                                            intRevision.ToString())

                    strErrMsg = String.Format("Lorvelio.CLCMDAPI.dll requires {0} must have version {1} or less", _
                                                strFilePath, _
                                                strAppliedVersion)

                    intAppliedVersionMajor = fviVersionInfo.FileMajorPart()
                    intAppliedVersionMinor = fviVersionInfo.FileMinorPart()
                    intAppliedVersionBuild = fviVersionInfo.FileBuildPart()
                    intAppliedVersionRevision = fviVersionInfo.FilePrivatePart()

                    If intAppliedVersionMajor > intMajor Then
                        blnIsValid = False
                    ElseIf intAppliedVersionMajor < intMajor Then
                        blnIsValid = True
                    ElseIf intAppliedVersionMinor > intMinor Then
                        blnIsValid = False
                    ElseIf intAppliedVersionMinor < intMinor Then
                        blnIsValid = True
                    ElseIf intAppliedVersionBuild > intBuild Then
                        blnIsValid = False
                    ElseIf intAppliedVersionBuild < intBuild Then
                        blnIsValid = True
                    ElseIf intAppliedVersionRevision > intRevision Then
                        blnIsValid = False
                    ElseIf intAppliedVersionRevision <= intRevision Then
                        blnIsValid = True
                    End If
                End If
            End If

            ' blnIsValid is False here only after a failed comparison, and strErrMsg then holds
            ' the "or above" or "or less" text built in that branch.
            If blnIsValid = False Then
                Throw New ApplicationException(strErrMsg)
            End If

        Catch ex As ApplicationException
            Throw ex
        Catch ex As Exception
            ' An ApplicationException keeps its message. Any other exception is wrapped, so
            ' callers only ever see ApplicationException.
            Throw New ApplicationException(String.Format("Exception occurs in CheckFileVersion() - {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Throws an ApplicationException when the file doesn't exist. It returns nothing on
    ''' success.
    ''' </summary>
    Private Sub CheckExistFile(ByVal strFilePath As String)
        Dim strErrMsg As String = ""
        Dim strPrefixMessage As String = ""
        Dim strMainMessage As String = ""
        Dim strGeneralMessage As String = "CheckExistFile"
        Dim strExternalMessage As String = ""
        Dim intErrorNo As Integer = 110
        Dim blnError As Boolean = False
        Dim blnIsValid As Boolean = False

        Try
            If File.Exists(strFilePath) = True Then
                blnIsValid = True
            Else
                strErrMsg = String.Format("Cannot find file {0}", strFilePath)
                ' ThrowAE's ApplicationException is caught by the first handler below and
                ' rethrown, so its message reaches the caller without the "Invalid file name &
                ' path" wrapper.
                ThrowAE(strMainMessage, strErrMsg)
            End If

            If blnIsValid = False Then
                Throw New ApplicationException(strErrMsg)
            End If
        Catch ex As ApplicationException
            Throw ex
        Catch ex As Exception
            Throw New ApplicationException(String.Format("Invalid file name & path - {0}", ex.Message))
        End Try
    End Sub

    Private Function GetFileVersion(ByVal strFilePath As String) As String
        Dim strErrMsg As String = ""
        Dim strPrefixMessage As String = ""
        Dim strMainMessage As String = ""
        Dim strGeneralMessage As String = "Function"
        Dim strExternalMessage As String = ""
        Dim intErrorNo As Integer = 120
        Dim blnError As Boolean = False
        Dim blnIsValid As Boolean = False
        Dim fviVersionInfo As FileVersionInfo
        Dim intAppliedVersionMajor As Integer
        Dim intAppliedVersionMinor As Integer
        Dim intAppliedVersionBuild As Integer
        Dim intAppliedVersionRevision As Integer
        Dim strAppliedVersion As String

        Try
            If File.Exists(strFilePath) = True Then
                fviVersionInfo = FileVersionInfo.GetVersionInfo(strFilePath)
                blnIsValid = True
            Else
                ' Unlike the messages in CheckFileVersion and CheckExistFile, this one omits the
                ' path, so the caller's context must identify the file.
                strErrMsg = String.Format("File not found")
                ThrowAE(strMainMessage, strErrMsg)
            End If

            ' This is only reached when the file exists, because ThrowAE throws otherwise.
            intAppliedVersionMajor = fviVersionInfo.FileMajorPart()
            intAppliedVersionMinor = fviVersionInfo.FileMinorPart()
            intAppliedVersionBuild = fviVersionInfo.FileBuildPart()
            intAppliedVersionRevision = fviVersionInfo.FilePrivatePart()

            strAppliedVersion = String.Format("{0}.{1}.{2}.{3}", _
                                            intAppliedVersionMajor.ToString(), _
                                            intAppliedVersionMinor.ToString(), _
                                            intAppliedVersionBuild.ToString(), _
                                            intAppliedVersionRevision.ToString())

            Return strAppliedVersion

        Catch ex As ApplicationException
            Throw ex
        Catch ex As Exception
            ' Any other exception is wrapped with this method's name in its message, so callers of
            ' this method need to catch only ApplicationException.
            Throw New ApplicationException(String.Format("Exception occurs in GetFileVersion() - {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Never returns normally. Callers depend on this, since the lines after each call read values
    ''' that exist only on the success branch.
    ''' </summary>
    Private Sub ThrowAE(ByVal strMessage As String, _
                       ByVal strError As String)
        Dim strMsg As String = ""

        ' The message has the form "Failed to <action> - <error>".
        strMsg = String.Format("Failed to {0} - {1}", strMessage, strError)
        Throw New ApplicationException(strMsg.ToString())

    End Sub

    ''' <summary>
    ''' The class part is whatever the latest ValidateDependencyFiles call stored. Before any call
    ''' m_strClassId is Nothing, which String.Format writes as empty, so code 20 gives "E01030020".
    ''' </summary>
    Private Function GetErrorCode(ByVal intErrorCode As Integer) As String
        ' With LIBRARY_ID "0103", class id "013" and code 20, this gives "E01030130020". Codes
        ' above 9999 are not truncated and add digits.
        Return String.Format("E{0}{1}{2:0000}", LIBRARY_ID, m_strClassId, intErrorCode)
    End Function


#End Region


End Module
