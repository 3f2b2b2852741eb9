' Checks that the command API, soft-switch and data API files exist and have a suitable file
' version, and raises ApplicationException when they do not. ValidateDependencyFiles is the entry
' point. It records the caller's class ID and then calls CheckFileVersion once for each file.
' CheckFileVersion maps each fixed drive path through LocalPath and compares the four
' FileVersionInfo parts against the required numbers. Every failure ends in an
' ApplicationException, either built by ThrowAE as "Failed to <step> - <reason>" or wrapped with
' the method's name.
Imports System.Diagnostics
Imports System.IO

Module modMain

    ''' <summary>
    ''' Set by ValidateDependencyFiles to the class ID passed by its latest caller.
    ''' </summary>
    Private g_strClassId As String

    ' ******** COMMON METHOD *************************

    Public Const m_strOCJCommandAPILib As String = "C:\OSP-P\VOLANTE\CRAD\GCMDAPI.EXE"
    ''' <summary>
    ''' These are fixed Windows drive paths. CheckFileVersion passes them through LocalPath, so at
    ''' run time they may resolve below another root folder.
    ''' </summary>
    Public Const m_strOCJSoftswitchILib As String = "C:\OSP-P\VOLANTE\Softswitch.EXE"
    Public Const m_strDataApiDll As String = "C:\OSP-P\SharedDll\GDatapi.dll"

    ' This constants are for dependency
    Public Const g_strCMDAPIVersion = "1.0.0.0"
    Public Const g_strSoftwitchVersion = "1.0.1.2"

    ' Dependency
    Public Const REQUIRE_NC_VERSION_9999_9999_9999_9999 = 0
    ''' <summary>
    ''' Despite their names, these constants hold small integers. ValidateDependencyFiles passes
    ''' REQUIRE_NC_VERSION_2_0_1_9, whose value is 1, as the required major part of every file
    ''' version.
    ''' </summary>
    Public Const REQUIRE_NC_VERSION_2_0_1_9 = 1
    Public Const REQUIRE_NC_VERSION_2_0_2_2 = 2
    Public Const REQUIRE_NC_VERSION_2_0_2_7 = 3
    Public Const REQUIRE_SOFTSWITCH_VERSION_1_0_1_2 = 4
    Public g_strLoggingServiceDatabasePath As String = "D:\Program Files\Lorvelio\LoggingService\"
    Public LIBRARY_NAME As String = "GCMDAPI"
    Public LIBRARY_ID As String = "0101"
    ''' <summary>
    ''' Class IDs are kept as zero-padded three-character strings, so they are handled as text
    ''' rather than numbers.
    ''' </summary>
    Public CALARM_CLASS_ID As String = "010"
    Public CALARMHISTORY_CLASS_ID As String = "011"
    Public CAXIS_CLASS_ID As String = "013"
    Public CMACHINE_CLASS_ID As String = "017"
    Public CMACHINING_CLASS_ID As String = "018"
    Public CMACHININGREPORT_CLASS_ID As String = "019"
    Public COPERATINGHISTORY_CLASS_ID As String = "022"
    Public COPERATINGREPORT_CLASS_ID As String = "023"
    Public COPERATION_CLASS_ID As String = "024"
    Public COPERATIONHISTORY_CLASS_ID As String = "025"
    Public CPROGRAM_CLASS_ID As String = "026"
    Public CSPEC_CLASS_ID As String = "027"
    Public CSPINDLE_CLASS_ID As String = "028"
    Public CTOOLS_CLASS_ID As String = "030"
    Public CVARIABLES_CLASS_ID As String = "032"
    Public CWORKPIECE_CLASS_ID As String = "033"
    Public CIO_CLASS_ID As String = "035"
    Public CWHEEL_CLASS_ID As String = "041"
    Public CLOADER_CLASS_ID As String = "042"

    Public g_strLoggingName As String = ""

    ''' <summary>
    ''' Check the File Version of GCMDAPI.exe, GDatapi.dll and Softswitch.exe file.
    ''' </summary>
    ''' <param name="strClassID">ClassID of Library File</param>
    ''' <remarks></remarks>
    Public Sub ValidateDependencyFiles(ByVal strClassID As String)

        ' Variable used in CatchBlockExceptionHandlers Macro.
        Dim errorMessage As String = ""

        ' Variables used in LogErrorMessage macro.
        Dim strModule, strProgramName, strEventMessage, strMessage As String
        strProgramName = ""
        strEventMessage = ""
        strModule = "ValidateDependencyFiles"
        strMessage = ""
        Dim nErrorNumber = 1010

        Dim bIsLogging As Boolean = False
        Dim strCallFunctionName As String = ""

        Try

            g_strClassId = strClassID
            ' Inspect the current version of GCMDAPI.exe file
            CheckFileVersion(m_strOCJCommandAPILib, REQUIRE_NC_VERSION_2_0_1_9, 0, 0, 0, True, False)

            ' Inspect the current version of GDatapi.dll file
            CheckFileVersion(m_strDataApiDll, REQUIRE_NC_VERSION_2_0_1_9, 0, 0, 1, True, False)

            ' Inspect the current version of Softswitch.exe file
            CheckFileVersion(m_strOCJSoftswitchILib, REQUIRE_NC_VERSION_2_0_1_9, 0, 1, 2, True, False)

        Catch ex As ApplicationException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Throws ApplicationException unless the file exists and, when blnCheckVerion is True, its
    ''' file version meets the bound. With blnLessThan False the version must be at or above
    ''' intMajor.intMinor.intBuild.intRevision; with True it must be at or below. The parts are
    ''' compared from major to revision, and the first unequal part decides. The ByRef parameters
    ''' are never assigned, so the caller's values stay unchanged.
    ''' </summary>
    Private Sub CheckFileVersion(ByVal strFilePath As String,
                                 ByRef intMajor As Integer,
                                 ByRef intMinor As Integer,
                                 ByRef intBuild As Integer,
                                 ByRef intRevision As Integer,
                                 Optional ByVal blnCheckVerion As Boolean = False,
                                 Optional ByVal blnLessThan As Boolean = False
      )

        Dim blnIsValid As Boolean
        Dim intFileMajorVersion As Integer
        Dim intFileMinorVersion As Integer
        Dim intFileBuildVersion As Integer
        Dim intFilePrivateVersion As Integer

        ' Variable used in CatchBlockExceptionHandlers Macro.
        Dim strError As String = ""

        ' Variables used in LogErrorMessage macro.
        Dim strModule, strProgramName, strEventMessage, strMessage As String
        Dim strVerion As String = ""
        strProgramName = ""
        strEventMessage = ""
        strModule = "Check File Version"
        strMessage = ""
        Dim nErrorNumber = 100

        Dim bIsLogging As Boolean = False
        Dim strCallFunctionName As String = ""
        Dim fvi As FileVersionInfo = Nothing

        Try

            ' The path is mapped before the existence test, so the test, the version read and the
            ' error messages all use the mapped path. A missing file gives "Failed to Check File
            ' Version - File <path> is not existed".
            strFilePath = LocalPath(strFilePath)
            'Check if the library file existed
            If File.Exists(strFilePath) Then
                fvi = FileVersionInfo.GetVersionInfo(strFilePath)
                ' When blnCheckVerion is False, existence alone makes the file valid and no
                ' version is read.
                blnIsValid = True
            Else
                strError = String.Format(String.Format("File {0} is not existed", strFilePath))
                ThrowAE(strModule, strError)
            End If

            If blnCheckVerion = True Then
                If blnLessThan = False Then

                    ' The required version text is built only for use in the error message.
                    strVerion = String.Format("{0}.{1}.{2}.{3}",
                                              intMajor.ToString(),
                                              intMinor.ToString(),
                                              intBuild.ToString(),
                                              intRevision.ToString())


                    strError = String.Format("{0} must have version {1} or above",
                                             strFilePath,
                                             strVerion)

                    'Check file version
                    intFileMajorVersion = fvi.FileMajorPart
                    intFileMinorVersion = fvi.FileMinorPart
                    intFileBuildVersion = fvi.FileBuildPart
                    intFilePrivateVersion = fvi.FilePrivatePart

                    If intFileMajorVersion > intMajor Then
                        blnIsValid = True
                    ElseIf intFileMajorVersion < intMajor Then
                        blnIsValid = False
                    Else
                        If intFileMinorVersion > intMinor Then
                            blnIsValid = True
                        ElseIf intFileMinorVersion < intMinor Then
                            blnIsValid = False
                        Else
                            If intFileBuildVersion > intBuild Then
                                blnIsValid = True
                            ElseIf intFileBuildVersion < intBuild Then
                                blnIsValid = False
                            Else
                                If intFilePrivateVersion > intRevision Then
                                    blnIsValid = True
                                ElseIf intFilePrivateVersion < intRevision Then
                                    blnIsValid = False
                                Else
                                    ' An exactly equal version satisfies the bound.
                                    blnIsValid = True
                                End If
                            End If
                        End If
                    End If

                Else

                    strVerion = String.Format("{0}.{1}.{2}.{3}",
                                              intMajor.ToString(),
                                              intMinor.ToString(),
                                              intBuild.ToString(),
                                              intRevision.ToString())


                    strError = String.Format("{0} must have version {1} or above",
                                             strFilePath,
                                             strVerion)

                    'Check file version
                    intFileMajorVersion = fvi.FileMajorPart
                    intFileMinorVersion = fvi.FileMinorPart
                    intFileBuildVersion = fvi.FileBuildPart
                    intFilePrivateVersion = fvi.FilePrivatePart

                    ' This mirrors the branch above for the at-or-below bound. A higher part
                    ' fails, a lower part passes, and an equal version passes through the <= test
                    ' on the revision.
                    If intFileMajorVersion > intMajor Then
                        blnIsValid = False
                    ElseIf intFileMajorVersion < intMajor Then
                        blnIsValid = True
                    Else
                        If intFileMinorVersion > intMinor Then
                            blnIsValid = False
                        ElseIf intFileMinorVersion < intMinor Then
                            blnIsValid = True
                        Else
                            If intFileBuildVersion > intBuild Then
                                blnIsValid = False
                            ElseIf intFileBuildVersion < intBuild Then
                                blnIsValid = True
                            Else
                                If intFilePrivateVersion > intRevision Then
                                    blnIsValid = False
                                ElseIf intFilePrivateVersion <= intRevision Then
                                    blnIsValid = True
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' This single throw covers both bounds. strError was set in whichever branch ran.
            If blnIsValid = False Then
                Throw New ApplicationException(strError)
            End If

        Catch ex As ApplicationException
            Throw ex
        Catch ex As Exception
            ' Any other exception, such as one from reading the version info, is wrapped with the
            ' method name, so callers only need to catch ApplicationException.
            Throw New ApplicationException(String.Format("Exception occurs in CheckFileVersion() - {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Throws ApplicationException when the file is missing. Unlike CheckFileVersion, it tests the
    ''' path exactly as given, without LocalPath. Because strEventMessage is empty, the message
    ''' reads "Failed to  - Cannot find file &lt;path&gt;".
    ''' </summary>
    Private Sub CheckExistFile(ByVal strFilePath As String)

        Dim blnIsValid As Boolean

        ' Variable used in CatchBlockExceptionHandlers Macro.
        Dim strError As String = ""

        ' Variables used in LogErrorMessage macro.
        Dim strModule, strProgramName, strEventMessage, strMessage As String
        strProgramName = ""
        strEventMessage = ""
        strModule = "CheckExistFile"
        strMessage = ""
        Dim nErrorNumber = 110

        Dim bIsLogging As Boolean = False
        Dim strCallFunctionName As String = ""
        Dim fvi As FileVersionInfo = Nothing

        Try

            'Check if the library file existed
            If File.Exists(strFilePath) Then
                blnIsValid = True
            Else
                strError = String.Format("Cannot find file {0}", strFilePath)
                ThrowAE(strEventMessage, strError)
            End If

            If blnIsValid = False Then
                Throw New ApplicationException(strError)
            End If

        Catch ex As ApplicationException
            Throw ex
        Catch ex As Exception
            Throw New ApplicationException(String.Format("Exception occurs in CheckExistFile() - {0}", ex.Message))
        End Try

    End Sub

    Private Function GetFileVersion(ByVal strFilePath As String) As String

        Dim blnIsValid As Boolean

        ' Variable used in CatchBlockExceptionHandlers Macro.
        Dim strError As String = ""

        ' Variables used in LogErrorMessage macro.
        Dim strModule, strProgramName, strEventMessage, strMessage As String
        strProgramName = ""
        strEventMessage = ""
        strModule = "Function"
        strMessage = ""
        Dim nErrorNumber = 120

        Dim bIsLogging As Boolean = False
        Dim strCallFunctionName As String = ""
        Dim fvi As FileVersionInfo = Nothing

        Try

            'Check if the library file existed
            If File.Exists(strFilePath) Then
                fvi = FileVersionInfo.GetVersionInfo(strFilePath)
                blnIsValid = True
            Else
                strError = String.Format("File not found")
                ThrowAE(strEventMessage, strError)
            End If

            'Return the version of file
            Return String.Format("{0}.{1}.{2}.{3}", fvi.FileMajorPart.ToString(),
                                 fvi.FileMinorPart.ToString(),
                                 fvi.FileBuildPart.ToString(),
                                 fvi.FilePrivatePart.ToString()
                                 )

        Catch ex As ApplicationException
            Throw ex
        Catch ex As Exception
            Throw New ApplicationException(String.Format("Exception occurs in GetFileVersion() - {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' A drive path such as C:\OSP-P\... is looked up below the folder named by the
    ''' LORVELIO_DRIVE_ROOT setting (environment), as &lt;root&gt;/C/OSP-P/...; without it the path
    ''' is used as it is.
    ''' </summary>
    Friend Function LocalPath(ByVal strPath As String) As String
        Dim strRoot As String = Environment.GetEnvironmentVariable("LORVELIO_DRIVE_ROOT")
        ' Only paths with a drive letter and a colon, at least three characters long such as
        ' "C:\", are remapped. An unset or empty LORVELIO_DRIVE_ROOT turns remapping off for every
        ' path.
        If String.IsNullOrEmpty(strRoot) OrElse strPath.Length < 3 OrElse strPath(1) <> ":"c Then
            Return strPath
        End If
        ' Example: with the root set to /data, C:\OSP-P\SharedDll\GDatapi.dll becomes the drive
        ' letter C followed by /OSP-P/SharedDll/GDatapi.dll, giving C/OSP-P/SharedDll/GDatapi.dll,
        ' which Path.Combine joins below /data. A lowercase drive letter is upper-cased first, so
        ' c: and C: map to the same folder.
        Return Path.Combine(strRoot, strPath.Substring(0, 1).ToUpperInvariant() & strPath.Substring(2).Replace("\"c, "/"c))
    End Function

    ' ######## error handling ############

    Public Sub ThrowAE(ByVal strMessage As String,
                       ByVal strError As String)

        'Construct the message string
        Dim strThrowError As String = ""

        ' Every message from this helper has the form "Failed to <strMessage> - <strError>", so
        ' strMessage should name the step that failed.
        strThrowError = String.Format("Failed to {0} - {1}",
                                     strMessage,
                                     strError)

        ' Callers depend on this throw. In CheckFileVersion and GetFileVersion, the code after a
        ' ThrowAE call reads fvi, which is still Nothing when the file was missing.
        Throw New ApplicationException(strThrowError.ToString())

    End Sub

End Module
