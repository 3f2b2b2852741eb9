' Holds the library-wide constants and helpers: locations and versions of the native dependency
' files, three-digit class IDs, and the error-code scheme. ValidateDependencyFiles stores the
' caller's class ID, maps each file path through LocalPath, and has CheckFileVersion check both
' existence and a minimum version. Any failure surfaces as an ApplicationException. Errors raised
' through ThrowAE start with a code that GetErrorCode builds from LIBRARY_ID, the stored class ID
' and a function number. Because m_strClassId is a single module field, the class part of a code
' is whatever the most recent ValidateDependencyFiles call stored.
Option Explicit On 
Imports System.IO

Friend Module modMain
    Public Const m_strOCJCommandAPILib As String = "C:\OSP-P\VOLANTE\CRAD\LCMDAPI.EXE"
    Public Const m_strOCJSoftswitchILib As String = "C:\OSP-P\VOLANTE\Softswitch.EXE"
    Public Const m_strLatheDll As String = "C:\OSP-P\VOLANTE\Images\Lathe.dll"
    ''' <summary>
    ''' These strings hold the same digits as the literals that ValidateDependencyFiles passes to
    ''' CheckFileVersion, but that call does not read them, so a required version must be changed in
    ''' both places.
    ''' </summary>
    Public Const m_strCMDAPIVersion As String = "1.0.2.0"
    Public Const m_strSoftwitchVersion As String = "1.0.1.2"

    Private m_strClassId As String

    Public Const REQUIRE_NC_VERSION_9999_9999_9999_9999 As Integer = 0
    Public Const REQUIRE_NC_VERSION_2_0_1_9 As Integer = 1
    Public Const REQUIRE_NC_VERSION_2_0_2_2 As Integer = 2
    Public Const REQUIRE_NC_VERSION_2_0_2_7 As Integer = 3
    Public Const REQUIRE_SOFTSWITCH_VERSION_1_0_1_2 As Integer = 4

    Public g_strLoggingServiceDatabasePath As String = "D:\Program Files\Lorvelio\LoggingService\"
    Public LIBRARY_NAME As String = "LCMDAPI"
    ''' <summary>
    ''' LIBRARY_ID and the class IDs are Public fields, not constants, so code in the assembly can
    ''' reassign them; GetErrorCode reads LIBRARY_ID at the moment an error is raised. CViews hands
    ''' CVIEWS_CLASS_ID to its base constructor.
    ''' </summary>
    Public LIBRARY_ID As String = "0101"
    Public CATC_CLASS_ID As String = "010"
    Public CMACHINE_CLASS_ID As String = "011"
    Public CMOPTOOL_CLASS_ID As String = "012"
    Public CPROGRAM_CLASS_ID As String = "013"
    Public CSIMULATION_CLASS_ID As String = "014"
    Public CSPEC_CLASS_ID As String = "015"
    Public CTOOLS_CLASS_ID As String = "016"
    Public CVIEWS_CLASS_ID As String = "017"
    Public CATC2_CLASS_ID As String = "018"
    Public CTOOLS2_CLASS_ID As String = "019"
    Public CATC3_CLASS_ID As String = "020"
    Public CP300SFCommand_CLASS_ID As String = "021"
    Public CP300LFCommand_CLASS_ID As String = "022"
    Public g_strLoggingName As String = ""

    ''' <summary>
    ''' Validates the versions of the files this library depends on.
    ''' </summary>
    ''' <param name="strClassID">Class id used in error codes.</param>
    Public Sub ValidateDependencyFiles(ByVal strClassID As String)
        Try
            ' The class ID is stored before any check, so a missing file reported by
            ' CheckFileVersion already carries it in its error code.
            m_strClassId = strClassID
            ' The four integers are the minimum major, minor, build and private parts; True
            ' enables the version comparison, and False selects the "or above" rule.
            CheckFileVersion(LocalPath(m_strOCJCommandAPILib), 1, 0, 2, 0, True, False)
            CheckFileVersion(LocalPath(m_strOCJSoftswitchILib), 1, 0, 1, 2, True, False)
        Catch ex As ApplicationException
            ' Both handlers rethrow the caught exception, so callers get the ApplicationException
            ' from ThrowAE or CheckFileVersion, or any other exception, with its type and message
            ' intact.
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Windows drive paths such as C:\OSP-P\... are looked up below the folder named by the
    ''' LORVELIO_DRIVE_ROOT setting (environment), as &lt;root&gt;/C/OSP-P/...; without it the path is used as it is.
    ''' </summary>
    Public Function LocalPath(ByVal strPath As String) As String
        Dim strRoot As String = Environment.GetEnvironmentVariable("LORVELIO_DRIVE_ROOT")
        ' The path is returned unchanged when the setting is unset or empty, when it is shorter
        ' than three characters, or when its second character is not a colon. Relative and UNC
        ' paths therefore pass through as they are.
        If String.IsNullOrEmpty(strRoot) OrElse strPath.Length < 3 OrElse strPath.Chars(1) <> ":"c Then
            Return strPath
        End If
        ' Example: with root "/r" and path "d:\a\b.exe", the drive letter becomes "D" and the rest
        ' becomes "/a/b.exe". Path.Combine then joins "/r" with "D/a/b.exe".
        Return Path.Combine(strRoot, strPath.Substring(0, 1).ToUpperInvariant() & strPath.Substring(2).Replace("\"c, "/"c))
    End Function

    Private Sub CheckFileVersion(ByVal strFilePath As String, ByRef intMajor As Integer, ByRef intMinor As Integer, ByRef intBuild As Integer, ByRef intRevision As Integer, Optional ByVal blnCheckVerion As Boolean = False, Optional ByVal blnLessThan As Boolean = False)
        Dim blnResult As Boolean
        Dim intFunctionId As Integer
        Dim intFileMajor As Integer
        Dim intFileMinor As Integer
        Dim intFileBuild As Integer
        Dim intFilePrivate As Integer
        Dim objFileVersionInfo As FileVersionInfo = Nothing
        Dim strError As String = Nothing
        Dim strAction As String
        Dim strVersion As String

        Try
            strAction = ""
            intFunctionId = 100

            ' A missing file makes ThrowAE raise code 101, which the first Catch rethrows. The
            ' comparison below therefore never reads a Nothing objFileVersionInfo.
            If File.Exists(strFilePath) Then
                objFileVersionInfo = FileVersionInfo.GetVersionInfo(strFilePath)
                blnResult = True
            Else
                strError = String.Format("File not found")
                ThrowAE(intFunctionId + 1, strAction, strError)
            End If

            ' When blnCheckVerion is False, blnResult stays True from the existence check, so the
            ' call only confirms that the file exists.
            If blnCheckVerion Then
                If Not blnLessThan Then
                    strVersion = String.Format("{0}.{1}.{2}.{3}", intMajor.ToString, intMinor.ToString, intBuild.ToString, intRevision.ToString)
                    strError = String.Format("Lorvelio.CLCMDAPI.dll requires {0} must have version {1} or above", strFilePath, strVersion)

                    intFileMajor = objFileVersionInfo.FileMajorPart
                    intFileMinor = objFileVersionInfo.FileMinorPart
                    intFileBuild = objFileVersionInfo.FileBuildPart
                    intFilePrivate = objFileVersionInfo.FilePrivatePart

                    If intFileMajor > intMajor Then
                        blnResult = True
                    ElseIf intFileMajor < intMajor Then
                        blnResult = False
                    ElseIf intFileMinor > intMinor Then
                        blnResult = True
                    ElseIf intFileMinor < intMinor Then
                        blnResult = False
                    ElseIf intFileBuild > intBuild Then
                        blnResult = True
                    ElseIf intFileBuild < intBuild Then
                        blnResult = False
                    ElseIf intFilePrivate > intRevision Then
                        blnResult = True
                    ElseIf intFilePrivate < intRevision Then
                        blnResult = False
                    Else
                        blnResult = True
                    End If
                Else
                    strVersion = String.Format("{0}.{1}.{2}.{3}", intMajor.ToString, intMinor.ToString, intBuild.ToString, intRevision.ToString)
                    strError = String.Format("Lorvelio.CLCMDAPI.dll requires {0} must have version {1} or less", strFilePath, strVersion)

                    intFileMajor = objFileVersionInfo.FileMajorPart
                    intFileMinor = objFileVersionInfo.FileMinorPart
                    intFileBuild = objFileVersionInfo.FileBuildPart
                    intFilePrivate = objFileVersionInfo.FilePrivatePart

                    ' Mirror of the branch above with the results swapped; the final <= makes an
                    ' exact match pass here too.
                    If intFileMajor > intMajor Then
                        blnResult = False
                    ElseIf intFileMajor < intMajor Then
                        blnResult = True
                    ElseIf intFileMinor > intMinor Then
                        blnResult = False
                    ElseIf intFileMinor < intMinor Then
                        blnResult = True
                    ElseIf intFileBuild > intBuild Then
                        blnResult = False
                    ElseIf intFileBuild < intBuild Then
                        blnResult = True
                    ElseIf intFilePrivate > intRevision Then
                        blnResult = False
                    ElseIf intFilePrivate <= intRevision Then
                        blnResult = True
                    End If
                End If
            End If

            If Not blnResult Then
                ' This exception is built straight from strError rather than through ThrowAE, so a
                ' version mismatch message carries no E-prefixed error code.
                Throw New ApplicationException(strError)
            End If

        Catch ex As ApplicationException
            Throw ex
        Catch ex As Exception
            ' Exceptions other than ApplicationException, for example from reading version info,
            ' are wrapped with this method's name and the original message.
            Throw New ApplicationException(String.Format("Exception occurs in CheckFileVersion() - {0}", ex.Message))
        End Try
    End Sub

    Private Sub CheckExistFile(ByVal strFilePath As String)
        Dim blnResult As Boolean
        Dim intFunctionId As Integer
        Dim strError As String = Nothing

        Try
            Dim strAction As String = ""
            intFunctionId = 110

            If File.Exists(strFilePath) Then
                blnResult = True
            Else
                strError = String.Format("Cannot find file {0}", strFilePath)
                ' ThrowAE always throws, so the blnResult test below is reached only when the file
                ' exists.
                ThrowAE(intFunctionId + 1, strAction, strError)
            End If

            If Not blnResult Then
                Throw New ApplicationException(strError)
            End If

        Catch ex As ApplicationException
            Throw ex
        Catch ex As Exception
            Throw New ApplicationException(String.Format("Exception occurs in CheckExistFile() - {0}", ex.Message))
        End Try
    End Sub

    Private Function GetFileVersion(ByVal strFilePath As String) As String
        Dim strResult As String
        Dim intFunctionId As Integer
        Dim objFileVersionInfo As FileVersionInfo = Nothing
        Dim strError As String
        Dim strAction As String

        Try
            strAction = ""
            intFunctionId = 120

            If File.Exists(strFilePath) Then
                objFileVersionInfo = FileVersionInfo.GetVersionInfo(strFilePath)
            Else
                strError = String.Format("File not found")
                ThrowAE(intFunctionId + 1, strAction, strError)
            End If

            strResult = String.Format("{0}.{1}.{2}.{3}", objFileVersionInfo.FileMajorPart.ToString, objFileVersionInfo.FileMinorPart.ToString, objFileVersionInfo.FileBuildPart.ToString, objFileVersionInfo.FilePrivatePart.ToString)

        Catch ex As ApplicationException
            Throw ex
        Catch ex As Exception
            Throw New ApplicationException(String.Format("Exception occurs in GetFileVersion() - {0}", ex.Message))
        End Try

        Return strResult
    End Function

    Public Sub ThrowAE(ByVal intFunctionId As Integer, ByVal strMessage As String, ByVal strError As String)
        Dim strErrorCode As String = ""
        Dim strErrorMessage As String = ""

        strErrorCode = GetErrorCode(intFunctionId)
        ' Example: strMessage "open" and strError "File not found" give "<code> Failed to open -
        ' File not found". The checks above pass an empty strAction, which leaves two spaces after
        ' "to".
        strErrorMessage = String.Format("{0} Failed to {1} - {2}", strErrorCode, strMessage, strError)
        Throw New ApplicationException(strErrorMessage.ToString())
    End Sub

    Private Function GetErrorCode(ByVal intErrorCode As Integer) As String
        ' Example: LIBRARY_ID "0101", class ID "017" and function 101 give "E01010170101". The
        ' format {2:0000} pads the function number to at least four digits, so 5 becomes "0005".
        ' If no class ID has been stored yet, that part is empty.
        Return String.Format("E{0}{1}{2:0000}", LIBRARY_ID, m_strClassId, intErrorCode)
    End Function
End Module
