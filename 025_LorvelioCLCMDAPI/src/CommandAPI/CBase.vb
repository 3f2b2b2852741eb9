' Provides the base for command classes: the first construction in the process does one-time
' setup, and later calls get lock-guarded helpers for validation, error translation, logging and
' unit conversion. That first pass checks dependencies, license features and the control type read
' from the current user's registry. It stores the results in Shared fields and in a master list of
' Boolean flags, and every instance copies that list into the array ValidateFunction reads. The
' CheckErrorCode variants turn non-zero command return codes into exceptions prefixed by
' GetErrorCode. Constructors create the shared lock, the logging service and the command object,
' so they must finish before other members run.
Imports Lorvelio.FlexNet
Imports Lorvelio.Apilog
Imports System.ApplicationException
Imports System.ArgumentException
Imports System.ArgumentOutOfRangeException
Imports System.NotSupportedException
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading
Imports System.Math
Imports Lorvelio.CLCMDAPI.Enumerations
Imports System.IO
Imports System.Diagnostics
Imports System.Reflection
Imports Microsoft.Win32
Imports Lorvelio.Interop.P300LSP
Imports Lorvelio.Interop.LCMDAPI

Namespace CommandAPI
''' <summary>
''' MustInherit, so it is only built through a subclass, whose constructor passes the class id and
''' name that later appear in every error code and log entry.
''' </summary>
Public MustInherit Class CBase
#Region " Declarations "


#Region " Shared Variables "
    ''' <summary>
    ''' Shared and mutable, so a change made through any subclass is seen by all instances;
    ''' GetStyleDataUnit maps every unit other than 1, including this default, to style 3.
    ''' </summary>
    Protected Shared MM_DATA_UNIT As Integer = 3 'Default unit is mm
    Protected Shared m_intWaitTime As Integer = 100

#Region " Command API Library "
    Private Const m_strOCJCommandAPILib As String = "C:\OSP-P\VOLANTE\CRAD\LCMDAPI.EXE"
    Private Const m_strOCJSoftswitchILib As String = "C:\OSP-P\VOLANTE\Softswitch.EXE"
#End Region

#Region " Lathe Library "
    ''' <summary>
    ''' Fixed install locations read by GetNCFileVersion; it takes the file version of the Lathe
    ''' library and the Softswitch executable and throws ApplicationException when either file is
    ''' missing.
    ''' </summary>
    Private Const m_strLatheDll As String = "C:\OSP-P\VOLANTE\Images\Lathe.dll"
#End Region

#Region " Registry Thinc API "
    ''' <summary>
    ''' Subkey opened under HKEY_CURRENT_USER by GetOSPSpec; the two value names below hold the
    ''' control type number and the micron flag.
    ''' </summary>
    Private Const m_strRegistryThincApi As String = "SOFTWARE\OAC\Thinc-API"

    Private Const m_strRegistryThincApiOspControl As String = "OSPCONTROL"

    Private Const m_strRegistryThincApiMicronSpec As String = "MICRON"
#End Region

#End Region

#Region " Shared Class Variables "
    ''' <summary>
    ''' Starts as None and is set only during the first construction, first by the P200 license
    ''' check and then overwritten by GetOSPSpec from the registry; read by GetControlType and both
    ''' ValidateControlType overloads.
    ''' </summary>
    Private Shared m_enControlType As ControlTypeEnum = ControlTypeEnum.None
    ''' <summary>
    ''' Read from the registry by GetOSPSpec; when True, RoundToLarger turns a precision of 4 into 5
    ''' and the shared decimal counts move up by one.
    ''' </summary>
    Private Shared m_blnMicronSpec As Boolean = False
#End Region

#Region " Class Variables "
    Private m_strClassName As String

    Private m_strClassId As String

    ''' <summary>
    ''' Assigned in each constructor by CreateLoggingService before the first log call; LogMessage
    ''' and LogExceptionMessage use it without a null check, so no logging can happen before that
    ''' point.
    ''' </summary>
    Private m_objLoggingService As ApiLog

    ''' <summary>
    ''' Created as the last step of construction; the CheckErrorCode variants call GetLastErrorMsg
    ''' on it, so they need a fully constructed instance.
    ''' </summary>
    Friend m_objCommand As Lorvelio.Interop.LCMDAPI.NCLCommand

    ''' <summary>
    ''' Shared across instances and created lazily by CreateFCommand only for the P300SLP and P300L
    ''' control types; for every other type it stays Nothing.
    ''' </summary>
    Friend Shared m_objFCommand As IP300LSPCommand

    ''' <summary>
    ''' Read by ConvertUnitToInch and ConvertUnitToMM: any value above 0 turns conversion on, while
    ''' 0, the default for a new instance, leaves values unchanged.
    ''' </summary>
    Protected m_intDataUnit As Integer

    'Keep number of decimals
    Protected Shared m_intMetricDecimals As Integer
    ''' <summary>
    ''' Set by GetOSPSpec to 3 metric and 4 inch decimals normally, or 4 and 5 when the micron flag
    ''' is on.
    ''' </summary>
    Protected Shared m_intInchDecimals As Integer

    ''' <summary>
    ''' Created lazily by the first constructor and never replaced; SyncLock on a Nothing object
    ''' throws, so every helper that locks on this needs one instance constructed first.
    ''' </summary>
    Protected Shared m_objBaseLock As Object
    ''' <summary>
    ''' Serializes all constructors so the one-time shared setup runs for one caller at a time and
    ''' the next caller sees the flags it set.
    ''' </summary>
    Private Shared ReadOnly m_objConstructorLock As New Object

#Region " License "
    ''' <summary>
    ''' These four fields are scratch for each CheckLicense call: the constructor and CheckFeatures
    ''' overwrite name and label before each check, while the version keeps whatever was assigned
    ''' last.
    ''' </summary>
    Private m_strFeatureName As String = "Lorvelio.CLCMDAPI.All"
    Private m_strLicenseFileName As String = "D:\Program files\Lorvelio\Licenses\lorvelio.api.lic"
    Private m_strFeatureLabel As String = "AllFeatures"
    Private m_strFeatureVersion As String
#End Region

    ' Variables are use to check dependency file

#Region " NC File Version "
    ''' <summary>
    ''' Filled by GetNCFileVersion from the Lathe library (NC) and Softswitch executable (SW) file
    ''' versions; CheckRequireFunction and CheckSoftSwitchFunction compare minimum versions against
    ''' them.
    ''' </summary>
    Private m_intNCMajor As Integer
    Private m_intNCMinor As Integer
    Private m_intNCBuild As Integer
    Private m_intNCRevision As Integer
    Private m_intSWMajor As Integer
    Private m_intSWMinor As Integer
    Private m_intSWBuild As Integer
    Private m_intSWRevision As Integer
#End Region

    ''' <summary>
    ''' Shared; False until the first license pass completes, then True so later constructors only
    ''' copy m_arMasterFunctionList. If that pass throws before CheckFeatures ends, it stays False
    ''' and the next constructor runs the pass again.
    ''' </summary>
    Private Shared m_blnCheckFeatures As Boolean

    ''' <summary>
    ''' Process-wide ordered list of Boolean feature flags; an entry's position is the index
    ''' ValidateFunction reads, so entries must always be appended in the same order.
    ''' </summary>
    Private Shared m_arMasterFunctionList As ArrayList
    ''' <summary>
    ''' Set only after ValidateDependencyFiles returns normally, so a failed validation is tried
    ''' again by the next constructor.
    ''' </summary>
    Private Shared m_blnValidateDependency As Boolean

    ''' <summary>
    ''' Per-instance array of 10 Booleans; slots past the end of the copied master list stay False,
    ''' so ValidateFunction reports those indices as unsupported.
    ''' </summary>
    Private m_arFunctionList As Array
    ''' <summary>
    ''' Exists only during the first-construction license pass; the constructor sets it back to
    ''' Nothing afterwards, so CheckLicense can only run inside that pass.
    ''' </summary>
    Private Shared m_objLicenseMgr As Licensing.CLicenseMgr
    Private m_strEntryAssembly As String
    ''' <summary>
    ''' Built once per process by whichever constructor runs first; later instances keep that name
    ''' even when they pass a different logging name.
    ''' </summary>
    Private Shared m_strFullLoggingName As String
    Private Shared m_strLoggingName As String
#End Region

#End Region

#Region " New "
    ''' <summary>
    ''' Records the class id and name and sets up logging. On the first construction in the process
    ''' it also validates dependencies, checks licenses and detects the control type, then it
    ''' creates the command object. Any exception goes to AllExceptionHandler, which logs it and
    ''' throws a translated exception, so a failed construction never yields an instance.
    ''' </summary>
    Public Sub New(ByVal strClassId As String, ByVal strClassName As String)
        SyncLock m_objConstructorLock
            Const strFunctionName As String = "New"
            Dim strParameters As String
            Dim intFunctionErrorCode As Integer = 1
            Const strSource As String = ""
            Const strError As String = "()"
            Dim blnError As Boolean = False

            Try
                ' Created here rather than in a field initializer; the constructor lock makes this
                ' check-then-create run for one caller at a time.
                If m_objBaseLock Is Nothing Then
                    m_objBaseLock = New Object
                End If

                strParameters += "("
                ' strClassId and strClassName must not be Nothing: ToString on them throws before
                ' any field is set.
                strParameters += String.Format("strClassId {0}", strClassId.ToString())
                strParameters += ", "
                strParameters += String.Format("strClassName {0}", strClassName.ToString())
                strParameters += ") - "

                Dim strComment As String = String.Format("create an instance of CBase for Class ID = '{0}', Class Name = '{1}'", strClassId, strClassName)

                m_strClassId = strClassId
                m_strClassName = strClassName

                Try
                    ' GetEntryAssembly returns Nothing when the process was started from unmanaged
                    ' code, and reading FullName then throws; the catch records UNKNOWN instead.
                    m_strEntryAssembly = System.Reflection.Assembly.GetEntryAssembly.FullName
                Catch ex As Exception
                    m_strEntryAssembly = "UNKNOWN"
                End Try

                If m_strFullLoggingName Is Nothing Then
                    ' Only the first instance sets the shared name: the executing assembly's full
                    ' name, a dash, then the entry assembly name.
                    m_strFullLoggingName = String.Format("{0} - {1}", System.Reflection.Assembly.GetExecutingAssembly.FullName, m_strEntryAssembly)
                End If

                ' Must come before any LogMessage call, including the exit entry written in the
                ' Finally block below.
                CreateLoggingService()

                ' Fresh for every instance and filled below by copying the shared master list,
                ' which must hold at most 10 entries or CopyTo throws.
                m_arFunctionList = Array.CreateInstance(GetType(Boolean), 10)

                If m_blnValidateDependency = False Then
                    ' Validate dependency files must exist before any functioning.
                    ValidateDependencyFiles(strClassId)
                    m_blnValidateDependency = True
                End If

                ' The flag is Shared, so this block runs once per process unless an earlier
                ' attempt threw before the flag was set.
                If m_blnCheckFeatures = False Then
                    ' Log once after each time thread restarted
                    LogMessage(System.Reflection.MethodBase.GetCurrentMethod.ToString, strParameters, ApiLog.loggingRequestType.loggingRequestEnter)
                    m_arMasterFunctionList = New ArrayList
                    m_objLicenseMgr = New Licensing.CLicenseMgr()
                    Dim verAssembly As Version
                    verAssembly = Reflection.Assembly.GetExecutingAssembly.GetName.Version

                    m_strFeatureVersion = String.Format("{0}.{1}", verAssembly.Major.ToString, verAssembly.Minor.ToString)

                    m_strFeatureName = "Lorvelio.CLCMDAPI.All"
                    m_strFeatureLabel = "AllFeatures"
                    ' Not wrapped locally: an ApplicationException here reaches the outer catch
                    ' and fails the constructor, so no instance can be created without this
                    ' feature.
                    CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)

                    m_strFeatureName = "Lorvelio.ControlType.P200"
                    m_strFeatureVersion = "1.0"
                    m_strFeatureLabel = "P200"

                    ' P200 licensing is optional: an ApplicationException from CheckLicense means
                    ' no P200 license, so the type falls back to P100 and the failure is only
                    ' logged; any other exception still aborts construction.
                    Try
                        CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)
                        m_enControlType = ControlTypeEnum.P200
                    Catch ex1 As ApplicationException
                        m_enControlType = ControlTypeEnum.P100
                        Dim strExceptionMessage As String = String.Format("Failed to check P200 control feature - {0}", ex1.Message)
                        LogExceptionMessage(strFunctionName, strError, strExceptionMessage)
                    Catch ex1 As Exception
                        Throw
                    End Try

                    ' Order matters: GetOSPSpec overwrites m_enControlType with the registry value
                    ' or throws, and CheckFeatures reuses m_strFeatureVersion, which still holds
                    ' the P200 value 1.0 at this point.
                    GetOSPSpec()
                    CheckFeatures()

                    ' Copies the master flags into this instance's array from index 0; three
                    ' master entries, for example, fill slots 0 to 2 and leave 3 to 9 False.
                    m_arMasterFunctionList.CopyTo(m_arFunctionList)

                    m_objLicenseMgr = Nothing

                    m_blnCheckFeatures = True
                Else

                    ' Later instances skip all checks and take a copy, so they carry the results
                    ' of the first instance's license and version pass.
                    m_arMasterFunctionList.CopyTo(m_arFunctionList)

                End If

                ' Command Library
                m_objCommand = New Lorvelio.Interop.LCMDAPI.NCLCommand
            Catch ex As Exception
                blnError = True
                ' AllExceptionHandler always throws, so the constructor ends with its translated
                ' exception once the Finally block has run.
                AllExceptionHandler(strFunctionName, strParameters, ex, intFunctionErrorCode)
            Finally
                ' blnError True suppresses the exit entry because AllExceptionHandler has already
                ' written an exception entry for this failure.
                LogMessage(strFunctionName, strParameters, ApiLog.loggingRequestType.loggingRequestExit, blnError)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Works like the two-argument constructor but also takes a logging name. A Nothing logging
    ''' name counts as empty. On the first construction in the process, a non-blank logging name
    ''' replaces the entry assembly name in the shared logging name.
    ''' </summary>
    Public Sub New(ByVal strClassId As String, ByVal strClassName As String, ByVal strLoggingName As String)
        SyncLock m_objConstructorLock
            Const strFunctionName As String = "New"
            Dim strParameters As String
            Const strError As String = "()"
            Dim intFunctionErrorCode As Integer = 2
            Const strSource As String = ""
            Dim blnError As Boolean = False

            Try
                If m_objBaseLock Is Nothing Then
                    m_objBaseLock = New Object
                End If

                If strLoggingName Is Nothing Then
                    strLoggingName = ""
                End If

                strParameters += "("
                strParameters += String.Format("strClassId {0}", strClassId.ToString())
                strParameters += ", "
                strParameters += String.Format("strClassName {0}", strClassName.ToString())
                strParameters += ", "
                strParameters += String.Format("strLoggingName {0}", strLoggingName.ToString())
                strParameters += ") - "

                Dim strComment As String = String.Format("create an instance of CBase for Class ID = '{0}', Class Name = '{1}', logging name = '{2}'", strClassId, strClassName, strLoggingName)

                m_strClassId = strClassId
                m_strClassName = strClassName
                ' Written on every construction, unlike m_strFullLoggingName, which only the first
                ' instance sets.
                g_strLoggingName = strLoggingName

                Try
                    m_strEntryAssembly = System.Reflection.Assembly.GetEntryAssembly.FullName
                Catch ex As Exception
                    m_strEntryAssembly = "UNKNOWN"
                End Try

                If m_strFullLoggingName Is Nothing Then
                    m_strLoggingName = ""

                    If strLoggingName Is Nothing = False Then
                        m_strLoggingName = String.Copy(strLoggingName)
                    End If

                    ' Example: a logging name of two spaces trims to empty and falls back to the
                    ' entry assembly name, while MyHost gives the executing assembly's full name
                    ' followed by " - MyHost".
                    If m_strLoggingName.Trim.Length > 0 Then
                        m_strFullLoggingName = String.Format("{0} - {1}", System.Reflection.Assembly.GetExecutingAssembly.FullName, m_strLoggingName)
                    Else
                        m_strFullLoggingName = String.Format("{0} - {1}", System.Reflection.Assembly.GetExecutingAssembly.FullName, m_strEntryAssembly)
                    End If
                End If


                CreateLoggingService()

                m_arFunctionList = Array.CreateInstance(GetType(Boolean), 10)

                If m_blnValidateDependency = False Then
                    ' Validate dependency files must exist before any functioning.
                    ValidateDependencyFiles(strClassId)
                    m_blnValidateDependency = True
                End If

                ' Same first-time pass as the two-argument constructor; both bodies must change
                ' together or the shared state would depend on which constructor ran first.
                If m_blnCheckFeatures = False Then
                    ' Log once after each time thread restarted
                    LogMessage(System.Reflection.MethodBase.GetCurrentMethod.ToString, strParameters, ApiLog.loggingRequestType.loggingRequestEnter)
                    m_arMasterFunctionList = New ArrayList
                    m_objLicenseMgr = New Licensing.CLicenseMgr()
                    Dim verAssembly As Version
                    verAssembly = Reflection.Assembly.GetExecutingAssembly.GetName.Version

                    m_strFeatureVersion = String.Format("{0}.{1}", verAssembly.Major.ToString, verAssembly.Minor.ToString)

                    m_strFeatureName = "Lorvelio.CLCMDAPI.All"
                    m_strFeatureLabel = "AllFeatures"
                    CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)

                    m_strFeatureName = "Lorvelio.ControlType.P200"
                    m_strFeatureVersion = "1.0"
                    m_strFeatureLabel = "P200"

                    Try
                        CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)
                        m_enControlType = ControlTypeEnum.P200
                    Catch ex1 As ApplicationException
                        m_enControlType = ControlTypeEnum.P100
                        Dim strExceptionMessage As String = String.Format("Failed to check P200 control feature - {0}", ex1.Message)
                        LogExceptionMessage(strFunctionName, strError, strExceptionMessage)
                    Catch ex1 As Exception
                        Throw
                    End Try


                    GetOSPSpec()
                    CheckFeatures()

                    m_arMasterFunctionList.CopyTo(m_arFunctionList)

                    m_objLicenseMgr = Nothing

                    m_blnCheckFeatures = True
                Else

                    m_arMasterFunctionList.CopyTo(m_arFunctionList)

                End If

                ' Command Library
                m_objCommand = New Lorvelio.Interop.LCMDAPI.NCLCommand
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(strFunctionName, strParameters, ex, intFunctionErrorCode)
            Finally
                LogMessage(strFunctionName, strParameters, ApiLog.loggingRequestType.loggingRequestExit, blnError)
            End Try
        End SyncLock
    End Sub

#End Region

#Region " Function Declarations "

#Region " Common Base Functions "

#Region " Style Functions "
    ' We need to get style because its validity.
    Protected Function GetStyleDataUnit(ByVal intDataUnit As Integer) As Short
        SyncLock m_objBaseLock
            Dim shtStyleUnit As Short
            ' Maps a data unit to the style code the command library expects: 1 gives 6, and every
            ' other value, including 0 and 3, gives 3.
            If intDataUnit = 1 Then
                shtStyleUnit = 6 'This value is important to command library
            Else
                shtStyleUnit = 3 'This value is important to command library
            End If
            Return shtStyleUnit
        End SyncLock
    End Function
#End Region

    ''' <summary>
    ''' Creates the shared control-specific command object at most once: later calls return at once
    ''' while it is set. For control types other than P300SLP and P300L it stays Nothing, so callers
    ''' must check it before use.
    ''' </summary>
    Protected Sub CreateFCommand()
        SyncLock m_objBaseLock
            If m_objFCommand Is Nothing = False Then
                Exit Sub
            End If

            If GetControlType() = ControlTypeEnum.P300SLP Then
                m_objFCommand = New CP300SFCommand
            ElseIf GetControlType() = ControlTypeEnum.P300L Then
                m_objFCommand = New CP300LFCommand
            Else
                m_objFCommand = Nothing
            End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Translates a SubSystemEnum member into the numeric code passed to the command library, e.g.
    ''' NC_PANEL_3 gives 9 and NC_2AL gives 26; any member without a case throws
    ''' NotSupportedException. It takes no lock because it reads no shared state.
    ''' </summary>
    Protected Function GetSubSystem(ByVal enValue As SubSystemEnum) As Short
        Dim shtSubSystem As Short


        Select Case enValue

            Case SubSystemEnum.NC_RUN
                shtSubSystem = 0
            Case SubSystemEnum.NC_RUN_1
                shtSubSystem = 5
            Case SubSystemEnum.NC_RUN_2
                shtSubSystem = 6
            Case SubSystemEnum.NC_RUN_3
                shtSubSystem = 7
            Case SubSystemEnum.NC_PANEL
                shtSubSystem = 19
            Case SubSystemEnum.NC_PANEL_1
                shtSubSystem = 20
            Case SubSystemEnum.NC_PANEL_2
                shtSubSystem = 21
            Case SubSystemEnum.NC_PANEL_3
                shtSubSystem = 9
            Case SubSystemEnum.NC_AL
                shtSubSystem = 22
            Case SubSystemEnum.NC_AR
                shtSubSystem = 23
            Case SubSystemEnum.NC_BL
                shtSubSystem = 24
            Case SubSystemEnum.NC_BR
                shtSubSystem = 25
            Case SubSystemEnum.NC_CL
                shtSubSystem = 28
            Case SubSystemEnum.NC_CR
                shtSubSystem = 29
            Case SubSystemEnum.NC_2AL
                shtSubSystem = 26
            Case Else
                Throw New System.NotSupportedException(String.Format("Failed to get SubSystem for sub system {0} - Invalid or not support subsystem", enValue.ToString))
        End Select


        Return shtSubSystem
    End Function

#End Region

#Region " CheckErrorCode Functions "
#Region " P300L "
    ''' <summary>
    ''' Turns a P300L return code into an exception. Zero returns normally. Positive codes become
    ''' ApplicationException unless their case throws NotSupportedException first. Listed negative
    ''' codes become NotSupportedException with the command object's last error message appended.
    ''' Messages read "category Failed in source - text", where category is
    ''' GetErrorCode(intFunctionErrorCode).
    ''' </summary>
    Protected Sub CheckErrorCodeP300L(ByVal intReturnErrorCode As Integer, ByVal intFunctionErrorCode As Integer, ByVal strSource As String)
        SyncLock m_objBaseLock
            ' Prefixed error numbers : To distinguish Single PL and Source
            Dim strError As String '11000000.0076 or 21010000.0110 or 22030000.0123
            Dim strCategory As String = "" 'SPL or Source
            Dim strErrorMessage As String

            Dim strFunctionName As String = "CheckErrorCode2"
            Dim strMessage As String = ""

            Try
                strMessage += "("
                strMessage += String.Format("intReturnErrorCode {0}", intReturnErrorCode.ToString())
                strMessage += ", "
                strMessage += String.Format("intFunctionErrorCode {0}", intFunctionErrorCode.ToString())
                strMessage += ", "
                strMessage += String.Format("strSource {0}", strSource)
                strMessage += ") - "

                If intReturnErrorCode = 0 Then
                    Exit Sub
                ElseIf intReturnErrorCode > 0 Then
                    ' Now the error code is represeted as prefix of error numbers. e.g "11000000.0076"

                    strCategory = GetErrorCode(intFunctionErrorCode)
                    ' Cases ending in their own Throw (1004-1012, 1014-1017, 1023, 1024, 1026,
                    ' 1029) raise NotSupportedException; every other positive code, unknown ones
                    ' included, leaves the Select and raises the ApplicationException below. For
                    ' example, 1003 gives ApplicationException here but NotSupportedException in
                    ' CheckErrorCodeP300S.
                    Select Case intReturnErrorCode
                        Case 11
                            strErrorMessage = "Easy modeling API call error.  When an error returns by easy modeling API call"
                            strErrorMessage &= vbCrLf & "Tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition."
                        Case 21
                            strErrorMessage = "Command API call error.  (COM error) When an error returns to a return value by command API call"
                            strErrorMessage &= vbCrLf & "Tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition."
                        Case 31
                            strErrorMessage = "Data API error.  When an error returns by data API call"
                            strErrorMessage &= vbCrLf & "Tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition."
                        Case 41
                            strErrorMessage = "LMFC API call error.  When an error returns to a return value by LMFC API call"
                        Case 1001
                            strErrorMessage = "Tool setting API ATC tool operation parameter information initialization error.  When tool setting API ATC tool operation parameter information initialization goes wrong "
                        Case 1002
                            strErrorMessage = "Tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition."
                        Case 1003
                            strErrorMessage = "Invalid tool number/tool attributes or tool is currently attached to turret"
                        Case 1004
                            strErrorMessage = "Invalid Tool/Edge number."
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1005
                            strErrorMessage = "Invalid principal axis specification"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1006
                            strErrorMessage = "Invalid Tool Cutting Position"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1007
                            strErrorMessage = "Invalid Tool Kind for current NC specification"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1008
                            strErrorMessage = "Invalid Tool size for current NC specification"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1009
                            strErrorMessage = "Tool setting API Parameter error : The abnormalities in a posture number " & vbTab & "When the value of a posture number is not right"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1010
                            strErrorMessage = "Tool setting API Parameter error : The abnormalities in a posture (principal axis) " & vbTab & "When the value of a posture (principal axis) is not right "
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1011
                            strErrorMessage = "Tool setting API Parameter error : The abnormalities in a posture (cutting position) " & vbTab & "When the value of a posture (cutting position) is not right "
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1012
                            strErrorMessage = "Tool setting API Parameter error : The abnormalities in turret classification.  When the value of turret classification is not right"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1013
                            strErrorMessage = "Invalid Tool operation type"
                        Case 1014
                            strErrorMessage = "Invalid target number"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1015
                            strErrorMessage = "Invalid Sub System"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1016
                            strErrorMessage = "Invalid Target Number" 'The abnormalities in a sub system when the value of a sub system is not right
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1017
                            strErrorMessage = "The abnormalities in an axial index when the value of an axial index is not right"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1018
                            strErrorMessage = "Tool setting API Easy modeling data existence error " & vbTab & "When the registration information for easy modeling (Jorda ID, tool ID) is set up "
                        Case 1019
                            strErrorMessage = "Tool setting API With no tool registration opening when there is no opening at the time of tool registration."
                        Case 1020
                            strErrorMessage = "Tool setting API TD/TL instruction mode check error " & vbTab & "When API of TD instruction mode limitation is called into TL instruction mode "
                        Case 1021
                            strErrorMessage = "Tool setting API Parameter error : The abnormalities in a style (unit system) of a preset value " & vbTab & "When style specification of a preset value is not right "
                        Case 1022
                            strErrorMessage = "Tool information control specification off-error when tool setting API is called in the state of tool information control specification OFF "
                        Case 1023
                            strErrorMessage = "Tool setting API Parameter error : The abnormalities in a basic position (BA) when a basic position (BA) is not right"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1024
                            strErrorMessage = "Tool setting API Parameter error : The abnormalities in BA when BA is not right"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1025
                            strErrorMessage = "Lathe worker implement information control specification off-error when tool setting API is called in the state of lathe worker implement information control specification OFF."
                        Case 1026
                            strErrorMessage = "Tool setting API Wearing turret classification consistency check error when the wearing turret classification by which string attachment was carried out at the system system and the tool keeper number is not right."
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1027
                            strErrorMessage = "Tool setting API Wearing tool check error when already equipped with the tool which was going to carry out the tool injection."
                        Case 1028
                            strErrorMessage = "Tool setting API Regular tool keeper number acquisition error when a regular tool keeper number is not able to be acquired from a removing agency number."
                        Case 1029
                            strErrorMessage = "Tool setting API Parameter error : The abnormalities in a tool compensation number when a tool compensation number is outside the range."
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1030
                            strErrorMessage = "Tool setting API Registration tool check error when the tool which was going to carry out the tool injection is unregistered."
                        Case 1031
                            strErrorMessage = "Tool setting API Parameter error : The NULL check error of an argument when NULL is specified to a pointer type argument."
                        Case 1032
                            strErrorMessage = "Tool setting API Touch setter advance end error when a sensor arm state is an advance end"
                        Case 1033
                            strErrorMessage = "Anti crash specification off-error when anti crash specification is OFF."
                        Case 9999
                            strErrorMessage = "Unknown - When tool setting API is not able to be normally performed by other factors"
                        Case Else
                            strErrorMessage = String.Format("Unknown Error code {0} returned from Command API", intReturnErrorCode.ToString)
                    End Select
                    strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                    Throw New ApplicationException(strError.ToString)
                ElseIf intReturnErrorCode < 0 Then
                    ' Get only the error category. e.g OpenScreen
                    Select Case intReturnErrorCode
                        ' Each negative-code message appends GetLastErrorMsg from m_objCommand, so
                        ' the command object must already exist.
                        Case -1
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid operation", _
                                m_objCommand.GetLastErrorMsg))
                        Case -2
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid subscript index", _
                                m_objCommand.GetLastErrorMsg))
                        Case -3
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid Axis/Minor index", _
                                m_objCommand.GetLastErrorMsg))
                        Case -4
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid style assignment", _
                                m_objCommand.GetLastErrorMsg))
                        Case -5
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "No specification", _
                                m_objCommand.GetLastErrorMsg))
                        Case -8
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid sub system for this operation", _
                                m_objCommand.GetLastErrorMsg))
                        Case -9
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid parameter index range", _
                                m_objCommand.GetLastErrorMsg))
                    End Select

                    Throw New NotSupportedException(strError.ToString)
                End If
            Catch ex3 As System.ArgumentOutOfRangeException
                Throw ex3
            Catch ex As System.NotSupportedException
                Throw ex
            Catch ex2 As System.ApplicationException
                Throw ex2
            Catch ex As Exception
                Dim strExceptionMessage As String

                ' Unexpected failures are logged under the name CheckErrorCode2 and rethrown as
                ' plain Exception with the 5000-offset code from GetExceptionErrorCode, e.g.
                ' function code 12 ends in 5012.
                LogExceptionMessage(strFunctionName, strMessage, ex.ToString)
                strCategory = GetExceptionErrorCode(intFunctionErrorCode)
                strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                    String.Format("{0}", ex.Message))
                Throw New Exception(strError.ToString)
            End Try
        End SyncLock
    End Sub
#End Region

#Region " P300S "
    ''' <summary>
    ''' Applies the same scheme as CheckErrorCodeP300L with a P300S table. Here 1003 and 1020 raise
    ''' NotSupportedException, while 1015 and 1024 raise ApplicationException. Codes 1025-1033 have
    ''' no case and fall into the unknown-code text.
    ''' </summary>
    Protected Sub CheckErrorCodeP300S(ByVal intReturnErrorCode As Integer, ByVal intFunctionErrorCode As Integer, ByVal strSource As String)
        SyncLock m_objBaseLock
            ' Prefixed error numbers : To distinguish Single PL and Source
            Dim strError As String '11000000.0076 or 21010000.0110 or 22030000.0123
            Dim strCategory As String = "" 'SPL or Source
            Dim strErrorMessage As String

            Dim strFunctionName As String = "CheckErrorCode2"
            Dim strMessage As String = ""

            Try
                strMessage += "("
                strMessage += String.Format("intReturnErrorCode {0}", intReturnErrorCode.ToString())
                strMessage += ", "
                strMessage += String.Format("intFunctionErrorCode {0}", intFunctionErrorCode.ToString())
                strMessage += ", "
                strMessage += String.Format("strSource {0}", strSource)
                strMessage += ") - "

                If intReturnErrorCode = 0 Then
                    Exit Sub
                ElseIf intReturnErrorCode > 0 Then
                    ' Now the error code is represeted as prefix of error numbers. e.g "11000000.0076"

                    strCategory = GetErrorCode(intFunctionErrorCode)
                    ' Example: 1010 yields NotSupportedException with the spindle axis text; 1030
                    ' falls into Case Else and yields ApplicationException reading Unknown Error
                    ' code 1030 returned from Command API.
                    Select Case intReturnErrorCode
                        Case 11
                            strErrorMessage = "Easy modeling API call error.  When an error returns by easy modeling API call"
                            strErrorMessage &= vbCrLf & "Tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition."
                        Case 21
                            strErrorMessage = "Command API call error.  (COM error) When an error returns to a return value by command API call"
                            strErrorMessage &= vbCrLf & "Tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition."
                        Case 31
                            strErrorMessage = "Data API error.  When an error returns by data API call"
                            strErrorMessage &= vbCrLf & "Tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition."
                        Case 41
                            strErrorMessage = "LMFC API call error.  When an error returns to a return value by LMFC API call"
                        Case 1001
                            strErrorMessage = "Tool setting API ATC tool operation parameter information initialization error.  When tool setting API ATC tool operation parameter information initialization goes wrong "
                        Case 1002
                            strErrorMessage = "Tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition."
                        Case 1003
                            strErrorMessage = "Invalid Tool number/tool attributes"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1004
                            strErrorMessage = "Invalid Tool/Edge number."
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1005
                            strErrorMessage = "Invalid principal axis specification"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1006
                            strErrorMessage = "Invalid Tool Cutting Position"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1007
                            strErrorMessage = "Invalid Tool Kind for current NC specification"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1008
                            strErrorMessage = "Invalid Tool size for current NC specification"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1009
                            strErrorMessage = "Invalid Tool Cutting Position (PNo)"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1010
                            strErrorMessage = "Invalid spindle axis for current setting"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1011
                            strErrorMessage = "Invalid Cutting position for current setting"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1012
                            strErrorMessage = "Invalid Turret Kind for current setting"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1013
                            strErrorMessage = "Invalid Tool operation type"
                        Case 1014
                            strErrorMessage = "Invalid target number"
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1015
                            strErrorMessage = "The abnormalities in a system when the value of a system is not right"
                        Case 1016
                            strErrorMessage = "Invalid Target Number" 'The abnormalities in a sub system when the value of a sub system is not right
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1017
                            strErrorMessage = "The abnormalities in an axial index when the value of an axial index is not right "
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1018
                            strErrorMessage = "Tool setting API Easy modeling data existence error when the registration information for easy modeling (Jorda ID, tool ID) is set up "
                        Case 1019
                            strErrorMessage = "Tool setting API With no tool registration opening when there is no opening at the time of tool registration "
                        Case 1020
                            strErrorMessage = "Tool setting API TD/TL instruction mode check error when API of TD instruction mode limitation is called into TL instruction mode "
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1021
                            strErrorMessage = "Tool setting API Parameter error : The abnormalities in a style (unit system) of a preset value when style specification of a preset value is not right"
                        Case 1022
                            strErrorMessage = "Tool information control specification off-error when tool setting API is called in the state of tool information control specification OFF"
                        Case 1023
                            strErrorMessage = "Tool setting API Parameter error : The abnormalities in a basic position (BA) when a basic position (BA) is not right "
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                            Throw New NotSupportedException(strError.ToString)
                        Case 1024
                            strErrorMessage = "Tool setting API Parameter error : The abnormalities in BA when BA is not right"
                        Case 9999
                            strErrorMessage = "Unknown - When tool setting API is not able to be normally performed by other factors"
                        Case Else
                            strErrorMessage = String.Format("Unknown Error code {0} returned from Command API", intReturnErrorCode.ToString)
                    End Select
                    strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, strErrorMessage)
                    Throw New ApplicationException(strError.ToString)
                ElseIf intReturnErrorCode < 0 Then
                    ' Get only the error category. e.g OpenScreen
                    Select Case intReturnErrorCode
                        Case -1
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid operation", _
                                m_objCommand.GetLastErrorMsg))
                        Case -2
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid subscript index", _
                                m_objCommand.GetLastErrorMsg))
                        Case -3
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid Axis/Minor index", _
                                m_objCommand.GetLastErrorMsg))
                        Case -4
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid style assignment", _
                                m_objCommand.GetLastErrorMsg))
                        Case -5
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "No specification", _
                                m_objCommand.GetLastErrorMsg))
                        Case -8
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid sub system for this operation", _
                                m_objCommand.GetLastErrorMsg))
                        Case -9
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed in {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid parameter index range", _
                                m_objCommand.GetLastErrorMsg))
                    End Select

                    Throw New NotSupportedException(strError.ToString)
                End If
            Catch ex3 As System.ArgumentOutOfRangeException
                Throw ex3
            Catch ex As System.NotSupportedException
                Throw ex
            Catch ex2 As System.ApplicationException
                Throw ex2
            Catch ex As Exception
                Dim strExceptionMessage As String

                LogExceptionMessage(strFunctionName, strMessage, ex.ToString)
                strCategory = GetExceptionErrorCode(intFunctionErrorCode)
                strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                    String.Format("{0}", ex.Message))
                Throw New Exception(strError.ToString)
            End Try
        End SyncLock
    End Sub
#End Region

    ' Support : OCJ, MT
    Protected Sub CheckErrorCode(ByVal intReturnErrorCode As Integer, ByVal intFunctionErrorCode As Integer, ByVal strSource As String)
        ' Zero returns. Positive codes give ApplicationException: fixed text for 10, 20 and 30-35,
        ' the command object's last message for 100000, or otherwise the code plus that message.
        ' Every negative code gives NotSupportedException, with Unknown Error Code text for values
        ' without a case. Messages say "Failed to" rather than "Failed in".
        Dim strMessage As String = ""
        Dim strError As String
        Dim strCategory As String = ""
        Dim intFeatureSetId As Integer = 3
        Dim strFunctionName = "CheckErrorCode"

        Try
            ' The lock is taken inside the Try, so Exit Sub and every Throw release it before any
            ' catch runs; the catches themselves run unlocked.
            SyncLock m_objBaseLock
                strMessage += "("
                strMessage += String.Format("intReturnErrorCode {0}", intReturnErrorCode.ToString())
                strMessage += ", "
                strMessage += String.Format("intFunctionErrorCode {0}", intFunctionErrorCode.ToString())
                strMessage += ", "
                strMessage += String.Format("strSource {0}", strSource)
                strMessage += ") - "

                If intReturnErrorCode = 0 Then
                    Exit Sub
                ElseIf intReturnErrorCode > 0 Then
                    strCategory = GetErrorCode(intFunctionErrorCode)
                    Select Case intReturnErrorCode
                        Case 10
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                "Error Code 10 - Abnormal Panel Mode Operation")
                        Case 20
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                "Error Code 20 - Abnormal Panel Group Operation")
                        Case 30
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                "Error Code 30 - Error in mapping screen change")
                        Case 31
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                "Error Code 31 - Softswitch cannot perform screen change operation due to short-cut key")
                        Case 32
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                "Error Code 32 - Screen Change operation is time-out")
                        Case 33
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                "Error Code 33 - All panel operation failures")
                        Case 34
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                "Error Code 34 - Some panel operations can perform operation")
                        Case 35
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                "Error Code 35 - Softswitch cannot perform screen change operation")
                        ' Code 100000 has no fixed text; the whole description comes from
                        ' m_objCommand.GetLastErrorMsg.
                        Case 100000
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                m_objCommand.GetLastErrorMsg)
                        Case Else
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                String.Format("Error Code {0} - {1}", intReturnErrorCode.ToString, _
                                    m_objCommand.GetLastErrorMsg))
                    End Select

                    Throw New ApplicationException(strError.ToString)
                ElseIf intReturnErrorCode < 0 Then
                    Select Case intReturnErrorCode
                        Case -1
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid operation", _
                                    m_objCommand.GetLastErrorMsg))
                            Throw New NotSupportedException(strError.ToString)
                        Case -2
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid subscript index", _
                                    m_objCommand.GetLastErrorMsg))
                            Throw New NotSupportedException(strError.ToString)
                        Case -3
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid Axis/Minor index", _
                                    m_objCommand.GetLastErrorMsg))
                            Throw New NotSupportedException(strError.ToString)
                        Case -4
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid style assignment", _
                                    m_objCommand.GetLastErrorMsg))
                            Throw New NotSupportedException(strError.ToString)
                        Case -5
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "No specification", _
                                            m_objCommand.GetLastErrorMsg))
                            Throw New NotSupportedException(strError.ToString)
                        Case -8
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid sub system for this operation", _
                                    m_objCommand.GetLastErrorMsg))
                            Throw New NotSupportedException(strError.ToString)
                        Case -9
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                String.Format("{0} - {1}", "Invalid parameter index range", _
                                    m_objCommand.GetLastErrorMsg))
                            Throw New NotSupportedException(strError.ToString)
                        Case Else
                            strCategory = GetErrorCode(intFunctionErrorCode)
                            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                                String.Format("Unknown Error Code {0} - {1}", intReturnErrorCode.ToString, _
                                    m_objCommand.GetLastErrorMsg))
                            Throw New NotSupportedException(strError.ToString)
                    End Select
                End If
            End SyncLock
        Catch ex3 As System.ArgumentOutOfRangeException
            Throw ex3
        Catch ex As System.NotSupportedException
            Throw ex
        Catch ex2 As System.ApplicationException
            Throw ex2
        Catch ex As Exception
            Dim strExceptionMessage As String

            LogExceptionMessage(strFunctionName, strMessage, ex.ToString)
            ' Unlike the P300 variants, unexpected failures here keep the plain GetErrorCode
            ' category rather than the 5000-offset exception code.
            strCategory = GetErrorCode(intFunctionErrorCode)
            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                String.Format("{0}", ex.Message))
            Throw New Exception(strError.ToString)
        End Try
    End Sub
#End Region

#Region " Verify Functions "

#Region " ValidateFunction "
    ''' <summary>
    ''' Guards a feature-dependent call: reads this instance's flag at intFunctionIndex and throws
    ''' NotSupportedException when it is False; an index outside 0-9 makes GetValue throw
    ''' IndexOutOfRangeException instead. CheckFeatures appends False first, then the 8-digit tool
    ''' ID and user alarm license results.
    ''' </summary>
    Protected Sub ValidateFunction(ByVal intFunctionIndex As Integer, ByVal intFunctionErrorCode As Integer, ByVal strSource As String)
        Dim blnIsValid As Boolean = False
        blnIsValid = m_arFunctionList.GetValue(intFunctionIndex)
        If blnIsValid = False Then
            Dim strError As String = ""
            Dim strCategory As String = ""

            strCategory = GetErrorCode(intFunctionErrorCode)
            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                "Invalid Operation - Function cannot be supported by current NC version")

            Throw New NotSupportedException(strError)
        End If
    End Sub

    ''' <summary>
    ''' Same check as ValidateFunction, but the index, error code and source arrive as Object and
    ''' are converted at run time when passed on.
    ''' </summary>
    Protected Sub ValidateFeatureSet(ByVal intFeatureSetIndex As Object, ByVal intFunctionErrorCode As Object, ByVal strSource As Object)
        Dim blnIsValid As Boolean = False
        blnIsValid = m_arFunctionList.GetValue(intFeatureSetIndex)
        If blnIsValid = False Then
            Dim strError As String = ""
            Dim strCategory As String = ""

            strCategory = GetErrorCode(intFunctionErrorCode)
            strError = String.Format("{0} Failed to {1} - {2}", strCategory, strSource, _
                "Invalid Operation - Function cannot be supported by current NC version")

            Throw New NotSupportedException(strError)
        End If
    End Sub
#End Region

#Region " ValidateControlType "
    ' Validation of a specify control type support.
    Protected Sub ValidateControlType(ByVal intFunctionErrorCode As Integer, ByVal strSource As String)
        ' Only P100 is rejected; every other value, including None, passes.
        If m_enControlType = ControlTypeEnum.P100 Then
            Dim strError As String = ""
            Dim strCategory As String = ""

            Dim intControlType As Integer = CType(m_enControlType, Integer)
            strCategory = GetErrorCode(intFunctionErrorCode)
            strError = String.Format("{0} Failed to {1} - {2}{3}", strCategory, strSource, _
                "Invalid Operation - Function cannot be supported by current control type", _
                [Enum].GetName(GetType(ControlTypeEnum), intControlType))
            Throw New NotSupportedException(strError)
        End If
    End Sub

    ' Validation of a specify control type support.
    Protected Sub ValidateControlType(ByVal intControlType As Integer, ByVal intFunctionErrorCode As Integer, ByVal strSource As String, Optional ByVal enValidateLevel As ValidateLevelEnum = ValidateLevelEnum.SameOrHigher)
        ' Compares the current control type with intControlType numerically at the chosen level.
        ' Exact fails on any difference; SameOrHigher fails when the current value is lower, e.g.
        ' current 2 against required 4. An unlisted level throws NotSupportedException before any
        ' comparison.
        Dim blnNotValid As Boolean = False

        'We will apply a new type of control type validation.

        Dim strError As String = ""
        Dim strCategory As String = ""

        Dim intValidateLevel As Integer = CType(enValidateLevel, Integer)

        Select Case enValidateLevel
            Case ValidateLevelEnum.Exact
                If m_enControlType <> intControlType Then
                    blnNotValid = True
                End If
            Case ValidateLevelEnum.SameOrHigher
                If m_enControlType < intControlType Then
                    blnNotValid = True
                End If
            Case ValidateLevelEnum.SameOrLower
                If m_enControlType > intControlType Then
                    blnNotValid = True
                End If
            Case ValidateLevelEnum.All
                If (m_enControlType And intControlType) <> 0 Then
                    blnNotValid = True
                End If
            Case ValidateLevelEnum.Higher
                If m_enControlType <= intControlType Then
                    blnNotValid = True
                End If
            Case ValidateLevelEnum.Lower
                If m_enControlType >= intControlType Then
                    blnNotValid = True
                End If
            Case Else
                Throw New NotSupportedException(String.Format("Invalid validate level = {0}", intValidateLevel.ToString))
        End Select

        If blnNotValid Then
            strCategory = GetErrorCode(intFunctionErrorCode)
            strError &= String.Format("{0} Failed to {1} - {2}", strCategory.ToString, strSource.ToString, _
                String.Format("Invalid operation - Function cannot be supported by current control type {0}", m_enControlType.ToString))
            Throw New NotSupportedException(strError.ToString)
        End If

    End Sub
#End Region

#End Region

#Region " ThrowAE "
    ''' <summary>
    ''' Always throws an ApplicationException reading "code Failed to strMessage - strError", with
    ''' the code from GetErrorCode(intFunctionId); it never returns, so nothing after a call to it
    ''' runs.
    ''' </summary>
    Protected Sub ThrowAE(ByVal intFunctionId As Integer, ByVal strMessage As String, ByVal strError As String)
        Dim strCategory As String = ""
        Dim strMessageText As String = ""

        strCategory = GetErrorCode(intFunctionId)
        strMessageText = String.Format("{0} Failed to {1} - {2}", strCategory, strMessage, strError)

        Throw New ApplicationException(strMessageText.ToString)
    End Sub
#End Region

#Region " Throw NE "
    ''' <summary>
    ''' Same as ThrowAE but throws NotSupportedException, which the CheckErrorCode variants also
    ''' raise for invalid-argument style codes.
    ''' </summary>
    Protected Sub ThrowNE(ByVal intFunctionId As Integer, ByVal strMessage As String, ByVal strError As String)
        Dim strCategory As String = ""
        Dim strMessageText As String = ""

        strCategory = GetErrorCode(intFunctionId)
        strMessageText = String.Format("{0} Failed to {1} - {2}", strCategory, strMessage, strError)

        Throw New NotSupportedException(strMessageText.ToString)
    End Sub
#End Region

#Region " Exception Handler "
    ''' <summary>
    ''' Always throws. It logs the exception once through LogExceptionMessage, then throws a
    ''' translated exception that keeps the original as InnerException. ArgumentOutOfRangeException
    ''' derives from ArgumentException, so it must be tested first; it becomes ApplicationException,
    ''' while COM and other ArgumentException failures become NotSupportedException.
    ''' </summary>
    Protected Sub AllExceptionHandler(ByVal strFunctionName As String, ByRef strParameters As String, ByRef objEx As Exception, ByVal intFunctionErrorCode As Integer)
        Dim strError As String = ""

        ' The 5000-offset code appears only in the messages built for ArgumentException and the
        ' final case; the other branches keep the original message.
        strError = GetExceptionErrorCode(intFunctionErrorCode)

        If TypeOf objEx Is System.ArgumentOutOfRangeException Then
            LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)
            ' ApplicationException and ArgumentOutOfRangeException both come back as
            ' ApplicationException with the original message, so callers catching
            ' ApplicationException see both.
            Throw New ApplicationException(objEx.Message, objEx)
        ElseIf TypeOf objEx Is System.ApplicationException Then
            LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)
            Throw New ApplicationException(objEx.Message, objEx)
        ElseIf TypeOf objEx Is System.NotSupportedException Then
            LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)
            Throw New NotSupportedException(objEx.Message, objEx)
        ElseIf TypeOf objEx Is System.Runtime.InteropServices.COMException Then
            LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)
            ' A COMException from the command library is reported as NotSupportedException with a
            ' COM prefix on its message.
            Throw New NotSupportedException(String.Format("COM Exception error - {0}", objEx.Message), objEx)
        ElseIf TypeOf objEx Is System.ArgumentException Then
            Dim strExceptionMessage As String
            strExceptionMessage = String.Format("{0} Exception occurs in {1}:{2}{3} - {4}", _
            strError, m_strClassName, strFunctionName, strParameters, objEx.Message)
            LogExceptionMessage(strFunctionName, strParameters, strExceptionMessage)
            Throw New NotSupportedException(strExceptionMessage, objEx)
        Else
            Dim strExceptionMessage As String
            ' The log gets the full ToString with stack trace, while the thrown exception carries
            ' only Message, in the form "code Exception occurs in ClassName:Function(params) -
            ' message".
            strExceptionMessage = String.Format("{0} Exception occurs in {1}:{2}{3} - {4}", _
                strError, m_strClassName, strFunctionName, strParameters, objEx.ToString)
            LogExceptionMessage(strFunctionName, strParameters, strExceptionMessage)
            strExceptionMessage = String.Format("{0} Exception occurs in {1}:{2}{3} - {4}", _
                strError, m_strClassName, strFunctionName, strParameters, objEx.Message)
            Throw New Exception(strExceptionMessage, objEx)
        End If
    End Sub
#End Region

#Region " Log Message "
    ''' <summary>
    ''' Writes one entry through the logging service; a logging failure is rethrown as Exception
    ''' naming the function, parameters and log type, so a broken log makes the calling method fail.
    ''' </summary>
    Protected Sub LogMessage(ByVal strFunctionName As String, ByRef strParameters As String, ByVal enLogType As ApiLog.loggingRequestType)
        Try
            m_objLoggingService.log(m_strFullLoggingName, strFunctionName, m_strClassName, strParameters, m_strEntryAssembly, enLogType)

        Catch ex As Exception
            Throw New Exception( _
                String.Format("Failed to log for function name {0}, function parameters {1}, logging level {2} - {3}", _
                    strFunctionName, strParameters, enLogType.ToString, ex.Message), ex)
        End Try
    End Sub
    ''' <summary>
    ''' Used in Finally blocks: callers pass True after AllExceptionHandler has already written an
    ''' exception entry, keeping one entry per failure.
    ''' </summary>
    Protected Sub LogMessage(ByVal strFunctionName As String, ByRef strParameters As String, ByVal enLogType As ApiLog.loggingRequestType, ByVal blnError As Boolean)
        Try
            ' do not log again if error
            If blnError = False Then
                m_objLoggingService.log(m_strFullLoggingName, strFunctionName, m_strClassName, strParameters, m_strEntryAssembly, enLogType)
            End If

        Catch ex As Exception
            Throw New Exception( _
                String.Format("Failed to log for function name {0}, function parameters {1},logging level {2} - {3}", _
                    strFunctionName, strParameters, enLogType.ToString, ex.Message), ex)
        End Try
    End Sub
#End Region

#Region " Metric - Inch "
    'CLCMDAPI Round numeric values4x decimal
    Protected Function RoundToLarger(ByVal dblValue As Double, Optional ByVal intPrecision As Integer = 4) As Double
        ' Rounds half away from zero to intPrecision decimals by adding half a unit in the last
        ' place, signed like the value, then truncating with Fix. Example at precision 4: 0.19996
        ' + 0.00005 = 0.20001, times 10^4 is 2000.1, Fix gives 2000, result 0.2. Only a precision
        ' of exactly 4 is raised to 5 under the micron flag.
        Dim blnError As Boolean = False

        Dim strFunctionName As String = "RoundToLarger"
        Dim strParameters As String = ""
        Dim strResult As String = ""
        Dim strError As String = ""
        Dim shtPrecision As Short = 0
        Dim dblValueWithMargin As Double = 0
        Dim dblFixedValueWithMargin As Double = 0
        Dim dblValueWithMarginX10 As Double = 0

        Try
            'If intPrecision = 4 then Check to see if Micron Spec is turned on... if on ... add 1.
            If intPrecision = 4 AndAlso m_blnMicronSpec Then
                intPrecision = 5
            End If

            'Round down when required value is 0.2 can become 0.19
            dblValueWithMargin = 5 / 10 ^ (intPrecision + 1)

            ' Without the sign flip, -0.19996 would become -0.19991, then -1999.1, and Fix would
            ' give -0.1999 instead of -0.2.
            If dblValue < 0 Then dblValueWithMargin *= -1

            dblValueWithMargin = dblValue + dblValueWithMargin

            dblValueWithMarginX10 = dblValueWithMargin * 10 ^ (intPrecision)
            ' Fix truncates toward zero, which together with the signed margin makes positive and
            ' negative values round alike.
            dblFixedValueWithMargin = Fix(dblValueWithMarginX10)

            ' return result 
            Return dblFixedValueWithMargin / 10 ^ (intPrecision)

        Catch ex As System.ApplicationException
            Throw ex
        Catch ex As Exception
            MsgBox(strFunctionName & vbCrLf & ex.Message)
        Finally
        End Try
    End Function

    Protected Function ConvertUnitToInch(ByVal dblValue As Double) As Double
        ' only do this if my store is metric
        If m_intDataUnit > 0 Then
            ' Divides by 25.4, rounds to 4 decimals, then applies RoundToLarger, which works at 5
            ' decimals under the micron flag. Example: 10 gives 0.393700..., rounded to 0.3937,
            ' and RoundToLarger keeps 0.3937.
            dblValue = RoundToLarger(System.Math.Round(dblValue / 25.4, 4), 4)
        End If
        Return dblValue
    End Function

    Protected Function ConvertUnitToMM(ByVal dblValue As Double) As Double
        ' only do this if my store is inches
        If m_intDataUnit > 0 Then
            ' Math.Round with its default to-even midpoint rule; e.g. 0.3937 times 25.4 is
            ' 9.99998, which rounds to 10.
            dblValue = System.Math.Round(dblValue * 25.4, 3)
        End If
        Return dblValue
    End Function
#End Region

#End Region

#Region " Private Function Declarations "

#Region " Check License "
    ''' <summary>
    ''' Checks one feature out of the license file through m_objLicenseMgr. A blank name or version,
    ''' or an ApplicationException from CheckOut, surfaces as ApplicationException, which callers
    ''' take to mean "not licensed". Anything else is wrapped in a plain Exception, which callers
    ''' that only catch ApplicationException let escape.
    ''' </summary>
    Private Sub CheckLicense(ByVal strFeatureName As String, ByVal strFeatureVersion As String, _
       ByVal strFeatureLabel As String, ByVal strLicensePath As String)

        Dim strError As String = ""
        Dim strCategory As String = ""
        Dim strFunctionName As String = "CheckLicense"
        Dim strParams As String = ""
        Dim intFunctionErrorCode As Integer = 1000
        Dim blnError As Boolean = False

        Try
            strParams = String.Format( _
                "Get feature name '{0}', feature version '{1}' at file location '{2}'", _
                strFeatureName, strFeatureVersion, strLicensePath)

            ' Trim and Len treat Nothing as an empty string, so a Nothing name or version is
            ' rejected here as blank.
            If Len(Trim(strFeatureName)) = 0 Then
                Throw New ApplicationException("License Feature Name must not be blank.")
            End If

            If Len(Trim(strFeatureVersion)) = 0 Then
                Throw New ApplicationException("License Feature Version must not be blank.")
            End If

            m_objLicenseMgr.CheckOut(strFeatureName, strFeatureVersion, strFeatureLabel, strLicensePath)

        Catch appEx As System.ApplicationException
            ' pass as is
            Throw appEx
        Catch ex As Exception
            ' set new exception
            Throw New Exception("Exception occurs in CheckLicense - " & ex.ToString, ex)
        Finally
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Each instance stores its own reference, taken from ApiLog.GetInstance for the local path of
    ''' g_strLoggingServiceDatabasePath.
    ''' </summary>
    Private Sub CreateLoggingService()
        ' added logging -- now creates instance of logging service global
        m_objLoggingService = ApiLog.GetInstance(LocalPath(g_strLoggingServiceDatabasePath))
    End Sub

#Region " Error Code Functions "
    ''' <summary>
    ''' Builds E, then LIBRARY_ID, then this instance's class id, then the function code padded to
    ''' four digits, e.g. 8 ends in 0008; codes of 10000 or more print all their digits.
    ''' </summary>
    Private Function GetErrorCode(ByVal intErrorCode As Integer) As String
        Dim strError As String = ""
        strError = String.Format("E{0}{1}{2:0000}", LIBRARY_ID, m_strClassId, intErrorCode)

        Return strError
    End Function

    ''' <summary>
    ''' Takes the first 12 characters; a shorter string makes Substring throw
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Private Function GetErrorNumberFromErrorMessage(ByVal strErrorCode As String) As String
        Return strErrorCode.Substring(0, 12)
    End Function

    ''' <summary>
    ''' Same format as GetErrorCode with 5000 added, used for exceptions caught outside the normal
    ''' return-code paths, e.g. 4 becomes 5004.
    ''' </summary>
    Private Function GetExceptionErrorCode(ByVal intErrorCode As Integer) As String
        Dim strError As String = ""
        intErrorCode += 5000
        strError = String.Format("E{0}{1}{2:0000}", LIBRARY_ID, m_strClassId, intErrorCode)

        Return strError
    End Function

#End Region

#Region " Log Exception Message "
    ''' <summary>
    ''' Writes an exception entry whose error text goes into the slot where LogMessage puts the
    ''' entry assembly name.
    ''' </summary>
    Private Sub LogExceptionMessage(ByVal strFunctionName As String, ByRef strParameters As String, ByRef strError As String)
        m_objLoggingService.log(m_strFullLoggingName, strFunctionName, m_strClassName, strParameters, strError, ApiLog.loggingRequestType.loggingRequestException)
    End Sub
#End Region

#Region " Checking Dependency File "

#Region " Get NC File Version "
    ''' <summary>
    ''' Reads the file versions of the Lathe library and Softswitch executable into the NC and SW
    ''' fields, then compares fixed minimum versions and appends five flags to
    ''' m_arMasterFunctionList. The list must already exist. A missing file throws
    ''' ApplicationException before any flag is appended.
    ''' </summary>
    Private Sub GetNCFileVersion()

        Dim strParams As String
        Dim blnError As Boolean = False
        Dim strFunctionName = "GetNCFileVersion"
        Dim intFunctionErrorCode As Integer = 4
        Dim strError As String = ""
        Dim strCategory As String = ""


        strParams += "("
        strParams += ") - "


        Try
            Dim strComment As String = String.Format("get for version for {0}, and {1}", _
                m_strLatheDll, m_strOCJSoftswitchILib)

            ' Get Lathe.dll
            '-----------------
            Dim objFileVersionInfo As FileVersionInfo
            If File.Exists(m_strLatheDll) Then
                objFileVersionInfo = FileVersionInfo.GetVersionInfo(m_strLatheDll)
            Else
                strError = String.Format("Cannot find library file {0}", m_strLatheDll)
                Throw New ApplicationException(strError)
            End If

            ' FilePrivatePart supplies the fourth component that CheckRequireFunction compares as
            ' the revision.
            m_intNCMajor = objFileVersionInfo.FileMajorPart
            m_intNCMinor = objFileVersionInfo.FileMinorPart
            m_intNCBuild = objFileVersionInfo.FileBuildPart
            m_intNCRevision = objFileVersionInfo.FilePrivatePart

            ' Get SoftSwitch.exe
            '-----------------
            If File.Exists(m_strOCJSoftswitchILib) Then
                objFileVersionInfo = FileVersionInfo.GetVersionInfo(m_strOCJSoftswitchILib)
            Else
                strError = String.Format("Cannot find library file {0}", m_strOCJSoftswitchILib)
                Throw New ApplicationException(strError)
            End If

            m_intSWMajor = objFileVersionInfo.FileMajorPart
            m_intSWMinor = objFileVersionInfo.FileMinorPart
            m_intSWBuild = objFileVersionInfo.FileBuildPart
            m_intSWRevision = objFileVersionInfo.FilePrivatePart


            ' Add Require Function
            m_arMasterFunctionList.Add(CheckRequireFunction(9999, 9999, 9999, 9999)) 'Dummy

            '1 Call base functions
            m_arMasterFunctionList.Add(CheckRequireFunction(1, 0, 0, 11))

            'Initial specification
            m_arMasterFunctionList.Add(CheckRequireFunction(41, 1, 0, 0))

            m_arMasterFunctionList.Add(CheckRequireFunction(43, 1, 0, 0))

            'Softswitch
            m_arMasterFunctionList.Add(CheckSoftSwitchFunction(1, 0, 1, 2))

            m_blnCheckFeatures = True

        Catch ex As System.ApplicationException
            Throw ex
        Catch ex As Exception
            Throw New Exception("Exception occurs in " & _
                String.Format("GetNCFileVersion - {0}", ex.ToString))
        Finally
            LogMessage(strFunctionName, strParams, ApiLog.loggingRequestType.loggingRequestEnter, blnError)
        End Try

    End Sub

    ' Check the minimum requirement version with device. (8 digit version)
    Private Function CheckRequireFunction(ByVal intMajorVersion As Integer, ByVal intMinorVersion As Integer, _
        ByVal intBuild As Integer, ByVal intRevision As Integer) As Boolean

        Dim strFunctionName As String = "CheckRequireFunction"
        Dim intFunctionErrorCode As Integer = 5
        Dim strError As String = ""
        Dim blnFail As Boolean = False
        Dim blnOk As Boolean = False

        Dim strComment As String

        Dim strInputVersion As String = ""
        Dim strCurrentVersion As String = ""

        Dim strParameters As String
        strParameters += "("
        strParameters += String.Format("intMajorVersion {0}", intMajorVersion.ToString())
        strParameters += ", "
        strParameters += String.Format("intMinorVersion {0}", intMinorVersion.ToString())
        strParameters += ", "
        strParameters += String.Format("intBuild {0}", intBuild.ToString())
        strParameters += ", "
        strParameters += String.Format("intRevision {0}", intRevision.ToString())
        strParameters += ") - "

        Try

            strInputVersion = String.Format("{0}.{1}.{2}.{3}", intMajorVersion.ToString(), intMinorVersion.ToString(), intBuild.ToString(), intRevision.ToString())
            strCurrentVersion = String.Format("{0}.{1}.{2}.{3}", m_intNCMajor.ToString, m_intNCMinor.ToString, m_intNCBuild.ToString, m_intNCRevision.ToString)

            strComment = String.Format("Check function version {0} with NC version {1}", strInputVersion, strCurrentVersion)

            If New Version(m_intNCMajor, m_intNCMinor, m_intNCBuild, m_intNCRevision).CompareTo(New Version(intMajorVersion, intMinorVersion, intBuild, intRevision)) >= 0 Then
                blnOk = True
            End If

            Return blnOk
        Catch ex As Exception
            blnFail = True
            AllExceptionHandler(strFunctionName, strParameters, ex, intFunctionErrorCode)
        Finally
            LogMessage(strFunctionName, strParameters, ApiLog.loggingRequestType.loggingRequestEnter, blnFail)
        End Try
    End Function

    ' Check the minimum requirement version with device. (8 digit version)
    Private Function CheckSoftSwitchFunction(ByVal intMajorVersion As Integer, ByVal intMinorVersion As Integer, _
         ByVal intBuild As Integer, ByVal intRevision As Integer) As Boolean

        Dim strFunctionName As String = "CheckSoftSwitchFunction"
        Dim intFunctionErrorCode As Integer = 6
        Dim strError As String = ""
        Dim blnFail As Boolean = False
        Dim blnOk As Boolean = False

        Dim strComment As String

        Dim strInputVersion As String = ""
        Dim strCurrentVersion As String = ""

        Dim strParameters As String
        strParameters += "("
        strParameters += String.Format("intMajorVersion {0}", intMajorVersion.ToString())
        strParameters += ", "
        strParameters += String.Format("intMinorVersion {0}", intMinorVersion.ToString())
        strParameters += ", "
        strParameters += String.Format("intBuild {0}", intBuild.ToString())
        strParameters += ", "
        strParameters += String.Format("intRevision {0}", intRevision.ToString())
        strParameters += ") - "

        Try

            strInputVersion = String.Format("{0}.{1}.{2}.{3}", intMajorVersion.ToString(), intMinorVersion.ToString(), intBuild.ToString(), intRevision.ToString())
            strCurrentVersion = String.Format("{0}.{1}.{2}.{3}", m_intSWMajor.ToString, m_intSWMinor.ToString, m_intSWBuild.ToString, m_intSWRevision.ToString)

            strComment = String.Format("Check function version {0} with SoftSwitch version {1}", strInputVersion, strCurrentVersion)

            If New Version(m_intSWMajor, m_intSWMinor, m_intSWBuild, m_intSWRevision).CompareTo(New Version(intMajorVersion, intMinorVersion, intBuild, intRevision)) >= 0 Then
                blnOk = True
            End If

            Return blnOk
        Catch ex As Exception
            blnFail = True
            AllExceptionHandler(strFunctionName, strParameters, ex, intFunctionErrorCode)
        Finally
            LogMessage(strFunctionName, strParameters, ApiLog.loggingRequestType.loggingRequestEnter, blnFail)
        End Try
    End Function

#End Region

#Region " Check Licensed Features "
    Private Sub CheckFeatures()

        ' Appends the flags ValidateFunction reads: a False entry, then the 8-digit tool ID
        ' license, then the user alarm license, each following the list's existing entries. A
        ' missing license file throws ApplicationException before anything is appended.
        Dim strParams As String
        Dim blnError As Boolean = False
        Dim strFunctionName = "CheckFeatures"
        Dim intFunctionErrorCode As Integer = 8
        Dim strError As String = ""
        Dim strCategory As String = ""

        Dim strReturnVersion As String = ""
        Dim strFeatureName As String = ""
        Dim blnFeature As Boolean = False

        strParams += "("
        strParams += ") - "


        Try
            Dim strComment As String = String.Format("check options in {0}", m_strLicenseFileName)

            ' Checking license file
            If File.Exists(m_strLicenseFileName) = False Then
                strError = String.Format("Cannot find license file {0}", m_strLicenseFileName)
                Throw New ApplicationException(strError)
            End If

            ' Initial Specification
            m_arMasterFunctionList.Add(False)

            ' Check 8digits ToolID #122797
            '-----------------

            m_strFeatureName = "Lorvelio.Lathe.8DigitsToolID"
            m_strFeatureLabel = "8DigitsToolID"
            ' An ApplicationException from CheckLicense only marks the feature unlicensed, while
            ' any other exception aborts the pass; m_strFeatureVersion is not reset, so it holds
            ' whatever the caller last set.
            Try
                CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)
                blnFeature = True
            Catch appEx As System.ApplicationException
                blnFeature = False
            Catch ex As Exception
                Throw
            End Try
            ' Position matters: this is the second flag appended here, so it sits at index 1 when
            ' the list starts empty.
            m_arMasterFunctionList.Add(blnFeature)
            '-----------------

            '4 Check User Alarms #122797
            '-----------------
            m_strFeatureName = "Lorvelio.Lathe.UserAlarm"
            m_strFeatureLabel = "Lorvelio.Lathe.UserAlarm"
            Try
                CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)
                blnFeature = True
            Catch appEx As System.ApplicationException
                blnFeature = False
            Catch ex As Exception
                Throw
            End Try
            ' Third flag appended here, at index 2 when the list starts empty.
            m_arMasterFunctionList.Add(blnFeature)
            '-----------------


            m_blnCheckFeatures = True

        Catch ex As System.ApplicationException
            Throw ex
        Catch ex As Exception
            Throw New Exception("Exception occurs in " & _
                String.Format("CheckFeatures - {0}", ex.ToString))
        Finally
            LogMessage(strFunctionName, strParams, ApiLog.loggingRequestType.loggingRequestEnter, blnError)
        End Try


    End Sub
#End Region

    ' Set the current control type
    Private Sub GetOSPSpec()
        ' Reads the control type and micron flag from the current user's registry into shared
        ' fields. A missing subkey or an unlisted control type number throws. Every failure is
        ' rethrown as a plain Exception carrying only the message, so its original type is lost.
        Dim intControlType As Integer
        Dim objRegistryKey As RegistryKey = Registry.CurrentUser

        Try
            objRegistryKey = objRegistryKey.OpenSubKey(m_strRegistryThincApi)
            If objRegistryKey Is Nothing Then
                Dim strException As String = "Cannot get OSP specification"
                Throw New ApplicationException(strException)
            End If

            ' GetValue returns Object, converted to Integer here; the Select accepts only values
            ' equal to one of the six listed enum members.
            intControlType = objRegistryKey.GetValue(m_strRegistryThincApiOspControl)
            Select Case intControlType
                Case ControlTypeEnum.P300SLP
                    m_enControlType = ControlTypeEnum.P300SLP
                Case ControlTypeEnum.P300L
                    m_enControlType = ControlTypeEnum.P300L
                Case ControlTypeEnum.P200
                    m_enControlType = ControlTypeEnum.P200
                Case ControlTypeEnum.P100
                    m_enControlType = ControlTypeEnum.P100
                Case ControlTypeEnum.P300M
                    m_enControlType = ControlTypeEnum.P300M
                Case ControlTypeEnum.P300SMP
                    m_enControlType = ControlTypeEnum.P300SMP
                Case Else
                    Dim strException As String = String.Format("Cannot detect control type {0}", intControlType.ToString)
                    Throw New ApplicationException(strException)
            End Select

            ' A missing micron value comes back as Nothing, which converts to False.
            m_blnMicronSpec = objRegistryKey.GetValue(m_strRegistryThincApiMicronSpec)

            'Set number decimals
            If m_blnMicronSpec Then
                ' These decimal counts are shared, so later instances, which skip this
                ' method, use them too.
                m_intMetricDecimals = 4
                m_intInchDecimals = 5
            Else
                m_intMetricDecimals = 3
                m_intInchDecimals = 4
            End If

            ' Exit Sub still runs the Finally block, which closes the opened subkey.
            Exit Sub
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            If objRegistryKey Is Nothing = False Then
                objRegistryKey.Close()
            End If
        End Try

    End Sub

    Protected Function GetControlType() As ControlTypeEnum
        ' Returns the shared control type fixed by the first construction; before that it is None.
        Return m_enControlType
    End Function

    Protected Function GetMicronSpec() As Boolean
        ' Shared flag set by GetOSPSpec; False until the first construction has read the registry.
        Return m_blnMicronSpec
    End Function

#End Region

#End Region

End Class
End Namespace
