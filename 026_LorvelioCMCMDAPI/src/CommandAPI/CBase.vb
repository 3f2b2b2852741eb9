' Sets up the shared base for command API wrapper classes and then gives them logging, error
' translation, feature checks and unit conversion. Construction runs under one lock and does
' one-time, process-wide setup: the log source name, dependency validation, licence checks,
' control type detection from the registry and the ATC type. Each instance then gets its own
' command object and its own copy of the feature flags. Derived classes call the Validate methods
' before an operation and pass native return codes to CheckErrorCode or CheckErrorCode2, which
' turn them into exceptions. Failures go through AllExceptionHandler, which logs and rethrows.
' Shared state is filled in by the first constructor to get through each one-time step, guarded by
' shared flags or Nothing checks, and later instances only read it.
Imports System.IO

Namespace CommandAPI
    ''' <summary>
    ''' Each derived instance carries a class id, which appears in every error code it produces, and
    ''' a class name, which appears in its log entries.
    ''' </summary>
    Public MustInherit Class CBase
        ' Private member variables
        Friend m_objCommand As Lorvelio.Interop.MCMDAPI.NCMCommand
        ''' <summary>
        ''' Shared tool API object, created at most once and only by the two-argument constructor,
        ''' when the detected control type is ordered above P200 in the enumeration; UnlockApI does
        ''' nothing while it is Nothing.
        ''' </summary>
        Friend Shared m_objFCommand As Lorvelio.Interop.P300SMP.Net4.ToolApi
        ''' <summary>
        ''' Stays -1 until CheckFeatures reads the registry, then becomes 1 or 2; GetATCType maps
        ''' those two values and throws for any other.
        ''' </summary>
        Protected Shared m_intATCType As Integer = -1
        Protected Shared m_intP300ATCType As Integer = -1
        ''' <summary>
        ''' Process-wide control type, first set by the P200 licence check and then overwritten by
        ''' DetectControlType; GetControlType and ValidateControlType read it.
        ''' </summary>
        Private Shared m_enControlType As Enumerations.ControlTypeEnum = Enumerations.ControlTypeEnum.None
        ''' <summary>
        ''' Greater than 0 means values are in inches, which enables ConvertUnitToInch and
        ''' ConvertUnitToMM. Nothing in this class assigns it, so it stays 0 (no conversion) unless
        ''' a derived class sets it.
        ''' </summary>
        Protected m_intDataUnit As Integer
        Private m_strClassName As String
        ''' <summary>
        ''' Embedded in every error code built by GetErrorCode and GetExceptionErrorCode.
        ''' </summary>
        Private m_strClassId As String
        ''' <summary>
        ''' Per-instance logger created by CreateLoggingService during construction; every logging
        ''' method here assumes it already exists.
        ''' </summary>
        Private m_objLoggingService As ApiLog2.CApiLog
        ''' <summary>
        ''' Shared lock for logging level changes, error-code translation and the tool API unlock.
        ''' Every constructor creates it before anything else, so it is not Nothing once any
        ''' instance exists.
        ''' </summary>
        Protected Shared m_objBaseLock As Object
        ''' <summary>
        ''' Serialises all construction, so the one-time shared setup runs on only one thread at a
        ''' time.
        ''' </summary>
        Private Shared ReadOnly m_objInitLock As New Object
        Private Const m_strOCJCommandAPILib As String = "C:\OSP-P\VOLANTE\CRAD\LCMDAPI.EXE"
        Private Const m_strOCJSoftswitchILib As String = "C:\OSP-P\VOLANTE\Softswitch.EXE"
        Private Const m_strLatheDll As String = "C:\OSP-P\VOLANTE\Images\Lathe.dll"
        Private Const MOP_TOOL_SUB_KEY As String = "SOFTWARE\VELNENEX\APINotifier"
        Private Const API_NOTIFIER_SUB_KEY As String = "SOFTWARE\VELNENEX\APINotifier"
        Private Const MOP_TOOL_KEY As String = "MOPTool"
        Private Const ATC_TYPE_KEY As String = "ATCTypeFixed"
        Private Const P300_ATC_TYPE_KEY As String = "P300ATCType"

        ' Registry entries for Thinc-API
        Private Const m_strRegistryThincApi As String = "SOFTWARE\VELNENEX\Thinc-API"
        Private Const m_strRegistryThincApiOspControl As String = "OSPCONTROL"

        ''' <summary>
        ''' Ten Boolean feature slots per instance, filled by copying the shared master list; any
        ''' slot the master list doesn't reach stays False.
        ''' </summary>
        Private m_arFunctionList As System.Array
        Private m_strEntryAssembly As String ' "Assembly which calls this DLL, if any"

        ''' <summary>
        ''' Per-instance threshold: LogMessage writes an entry only when this value is at least the
        ''' requested level in the enum's numeric order. Constructors start it at logSet.
        ''' </summary>
        Private Property m_enLoggingLevel As Enumerations.LoggingLevelEnum

        '**********************************************************
        ' Start of variable which will be checked using License Manager
        Private Shared m_blnCheckFeatures As Boolean
        ''' <summary>
        ''' Shared feature flags, kept in the order CheckFeatures adds them: index 0 a placeholder
        ''' False, 1 the eight-digit tool id licence, 2 the MOP tool registry option, 3 the user
        ''' alarm licence.
        ''' </summary>
        Private Shared m_arMasterFunctionList As ArrayList
        ''' <summary>
        ''' Set only after ValidateDependencyFiles returns, so a check that throws is repeated by
        ''' the next constructor.
        ''' </summary>
        Private Shared m_blnValidateDependency As Boolean

        'Licensing File Manager
        Private Shared m_objLicenseMgr As Lorvelio.Licensing.CLicenseMgr


        ''' <summary>
        ''' Feature name, label and version are working variables reused for each licence check.
        ''' After the P200 check the version stays "1.0", and CheckFeatures then uses that value for
        ''' its own checks.
        ''' </summary>
        Private m_strFeatureName As String = "Lorvelio.CMCMDAPI.All"
        Private m_strLicenseFileName As String = "D:\Program files\Lorvelio\Licenses\Lorvelio.API.lic"
        Private m_strFeatureLabel As String = "AllFeatures"
        Private m_strFeatureVersion As String
        ''' <summary>
        ''' Source name for every log entry; the first constructor that reaches it fixes it, and
        ''' nothing changes it afterwards.
        ''' </summary>
        Private Shared m_strFullLoggingName As String
        Private Shared m_strLoggingName As String

        ' End of variable

        Public Sub New(ByVal strClassId As String, ByVal strClassName As String)
            ' Builds an instance under m_objInitLock: sets logging defaults, records class id and
            ' name, picks the shared log source, runs one-time dependency and feature setup,
            ' copies the feature flags and creates the command object. strClassId and strClassName
            ' must not be Nothing, because calling ToString on them throws. That failure, like
            ' every other one here, goes to AllExceptionHandler, which rethrows, so a failed
            ' construction always ends in an exception.
            SyncLock m_objInitLock
                Dim strFunctionName As String = "New"
                Dim strCriticalMessage As String = ""
                Dim strParameters As String = ""
                Dim strLogMessage As String = ""
                Dim blnError As Boolean = False

                Try
                    Me.m_enLoggingLevel = Enumerations.LoggingLevelEnum.logSet
                    ' The shared lock is created here, before any method that locks on it can run.
                    If m_objBaseLock Is Nothing Then
                        m_objBaseLock = New Object
                    End If

                    strParameters &= "("
                    strParameters &= String.Format("strClassId {0}", strClassId.ToString())
                    strParameters &= ", "
                    strParameters &= String.Format("strClassName {0}", strClassName.ToString())
                    strParameters &= ") - "
                    strLogMessage = String.Format("{0}{1}", strFunctionName, strParameters)
                    Me.m_strClassId = strClassId
                    Me.m_strClassName = strClassName

                    Try
                        ' GetEntryAssembly returns Nothing when the process has no managed entry
                        ' point, so reading FullName throws and the fallback text is used instead.
                        Me.m_strEntryAssembly = System.Reflection.Assembly.GetEntryAssembly.FullName
                    Catch ex As Exception
                        Me.m_strEntryAssembly = "UNKNOWN"
                    End Try

                    ' Only the first instance sets the log source, combining this library's
                    ' assembly name with the caller's, as "<this assembly> - <entry assembly>".
                    If m_strFullLoggingName Is Nothing Then

                        m_strFullLoggingName = String.Format("{0} - {1}", System.Reflection.Assembly.GetExecutingAssembly.FullName, Me.m_strEntryAssembly)
                    End If

                    CreateLoggingService()
                    ' A fresh ten-slot Boolean array; every slot starts False until the master
                    ' list is copied in.
                    Me.m_arFunctionList = Array.CreateInstance(GetType(System.Boolean), 10)

                    ' Runs the dependency check once per process, using the class id of the first
                    ' instance that gets here.
                    If m_blnValidateDependency = False Then
                        Call ValidateDependencyFiles(strClassId)
                        m_blnValidateDependency = True
                    End If


                    'Following are the code for Checking feature
                    If m_blnCheckFeatures = False Then

                        Me.LogMessage(System.Reflection.MethodInfo.GetCurrentMethod.ToString, strParameters, Enumerations.LoggingLevelEnum.logAll)
                        m_arMasterFunctionList = New ArrayList
                        m_objLicenseMgr = New Lorvelio.Licensing.CLicenseMgr

                        'First Check feature for AllFeatures
                        Dim tmpVersion As System.Version
                        tmpVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                        m_strFeatureVersion = String.Format("{0}.{1}", tmpVersion.Major.ToString(), tmpVersion.Minor.ToString())
                        m_strFeatureName = "Lorvelio.CMCMDAPI.All"
                        m_strFeatureLabel = "AllFeatures"
                        ' The all-features licence is mandatory: any failure here,
                        ' ApplicationException included, ends construction.
                        CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)

                        'Check P200 features
                        m_strFeatureName = "Lorvelio.ControlType.P200"
                        m_strFeatureVersion = "1.0"
                        m_strFeatureLabel = "P200"

                        ' A missing P200 licence (ApplicationException) is logged and falls back
                        ' to P100, while any other exception aborts construction. Either value is
                        ' provisional, because DetectControlType runs next and overwrites it or
                        ' throws.
                        Try
                            CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)
                            m_enControlType = Enumerations.ControlTypeEnum.P200
                        Catch ex As ApplicationException
                            m_enControlType = Enumerations.ControlTypeEnum.P100
                            Dim tmpErrorMessage As String
                            tmpErrorMessage = String.Format("Failed to check P200 control feature - {0}", ex.Message)
                            Call LogExceptionMessage(strFunctionName, strParameters, tmpErrorMessage)
                        Catch ex As Exception
                            Throw
                        End Try


                        ' Detect current control type from registry
                        Call DetectControlType()

                        'Check remaining features
                        CheckFeatures()

                        'Copy the master list into the local function list
                        m_arMasterFunctionList.CopyTo(Me.m_arFunctionList)
                        ' The licence manager is released once every feature is recorded; later
                        ' instances copy m_arMasterFunctionList instead of checking licences
                        ' again.
                        m_objLicenseMgr = Nothing
                        m_blnCheckFeatures = True
                    Else
                        'Copy master function list into the local function list
                        m_arMasterFunctionList.CopyTo(Me.m_arFunctionList)
                    End If

                    ' Every instance gets its own command object, whether or not the shared setup
                    ' ran during this construction.
                    Me.m_objCommand = New Lorvelio.Interop.MCMDAPI.NCMCommand

                    ' Only control types ordered above P200 in the enumeration get the shared tool
                    ' API, and it is created once for the process.
                    If GetControlType() > Enumerations.ControlTypeEnum.P200 AndAlso m_objFCommand Is Nothing Then
                        m_objFCommand = New Interop.P300SMP.Net4.ToolApi()
                    End If

                Catch ex As Exception
                    ' AllExceptionHandler always rethrows, so the Finally below runs with blnError
                    ' True and skips the success log entry.
                    blnError = True
                    Me.AllExceptionHandler(strFunctionName, strParameters, ex)
                Finally
                    Me.LogMessage(strFunctionName, strParameters, strLogMessage, Enumerations.LoggingLevelEnum.logSet, blnError)
                End Try
            End SyncLock
        End Sub

        Public Sub New(ByVal strClassId As String, ByVal strClassName As String, ByVal strLoggingName As String)
            ' Does the same setup as the two-argument constructor but lets the caller name the log
            ' source; unlike that constructor, it never creates the shared tool API object.
            ' strClassId and strClassName must not be Nothing, while a Nothing strLoggingName is
            ' treated as empty.
            SyncLock m_objInitLock
                Dim strFunctionName As String = "New"
                Dim strCriticalMessage As String = ""
                Dim strParameters As String = ""
                Dim strLogMessage As String = ""
                Dim blnError As Boolean = False
                Dim strLoggingPath As String = ""
                Try


                    Me.m_enLoggingLevel = Enumerations.LoggingLevelEnum.logSet
                    If m_objBaseLock Is Nothing Then
                        m_objBaseLock = New Object
                    End If

                    If strLoggingName Is Nothing Then strLoggingName = ""
                    strParameters &= "("
                    strParameters &= String.Format("strClassId {0}", strClassId.ToString())
                    strParameters &= ", "
                    strParameters &= String.Format("strClassName {0}", strClassName.ToString())
                    strParameters &= ", "
                    strParameters &= String.Format("strLoggingName {0}", strLoggingName.ToString())
                    strParameters &= ") - "
                    strLogMessage = String.Format("{0}{1}", strFunctionName, strParameters)
                    Me.m_strClassId = strClassId
                    Me.m_strClassName = strClassName
                    ' Also published module-wide, even when an earlier instance has already fixed
                    ' the shared log source.
                    modMain.g_strLoggingName = strLoggingName

                    Try
                        Me.m_strEntryAssembly = System.Reflection.Assembly.GetEntryAssembly.FullName
                    Catch ex As Exception
                        Me.m_strEntryAssembly = "UNKNOWN"
                    End Try


                    ' The logging name takes effect only for the first instance. A blank or
                    ' whitespace name such as "  " falls back to the entry assembly name;
                    ' otherwise the source is "<this assembly> - <logging name>".
                    If m_strFullLoggingName Is Nothing Then
                        m_strLoggingName = ""
                        If Not strLoggingName Is Nothing Then
                            m_strLoggingName = String.Copy(strLoggingName)
                        End If
                        If m_strLoggingName.Trim.Length > 0 Then
                            m_strFullLoggingName = String.Format("{0} - {1}", System.Reflection.Assembly.GetExecutingAssembly.FullName, m_strLoggingName)
                        Else
                            m_strFullLoggingName = String.Format("{0} - {1}", System.Reflection.Assembly.GetExecutingAssembly.FullName, Me.m_strEntryAssembly)
                        End If
                    End If

                    CreateLoggingService()
                    Me.m_arFunctionList = Array.CreateInstance(GetType(System.Boolean), 10)

                    If m_blnValidateDependency = False Then
                        Call ValidateDependencyFiles(strClassId)
                        m_blnValidateDependency = True
                    End If

                    'Following are the code for Checking feature
                    If m_blnCheckFeatures = False Then

                        ' Same one-time licence, control type and feature sequence as in the
                        ' two-argument constructor.
                        Me.LogMessage(System.Reflection.MethodInfo.GetCurrentMethod.ToString, strParameters, Enumerations.LoggingLevelEnum.logAll)
                        m_arMasterFunctionList = New ArrayList
                        m_objLicenseMgr = New Lorvelio.Licensing.CLicenseMgr

                        'First Check feature for AllFeatures
                        Dim tmpVersion As System.Version
                        tmpVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                        m_strFeatureVersion = String.Format("{0}.{1}", tmpVersion.Major.ToString(), tmpVersion.Minor.ToString())
                        m_strFeatureName = "Lorvelio.CMCMDAPI.All"
                        m_strFeatureLabel = "AllFeatures"
                        CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)

                        'Check P200 features
                        m_strFeatureName = "Lorvelio.ControlType.P200"
                        m_strFeatureVersion = "1.0"
                        m_strFeatureLabel = "P200"

                        Try
                            CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)
                            m_enControlType = Enumerations.ControlTypeEnum.P200
                        Catch ex As ApplicationException
                            m_enControlType = Enumerations.ControlTypeEnum.P100
                            Dim tmpErrorMessage As String
                            tmpErrorMessage = String.Format("Failed to check P200 control feature - {0}", ex.Message)
                            Call LogExceptionMessage(strFunctionName, strParameters, tmpErrorMessage)
                        Catch ex As Exception
                            Throw
                        End Try


                        ' Detect current control type from registry
                        Call DetectControlType()


                        'Check remaining features
                        CheckFeatures()

                        'Copy the master list into the local function list
                        m_arMasterFunctionList.CopyTo(Me.m_arFunctionList)
                        m_objLicenseMgr = Nothing
                        m_blnCheckFeatures = True
                    Else
                        'Copy master function list into the local function list
                        m_arMasterFunctionList.CopyTo(Me.m_arFunctionList)
                    End If

                    Me.m_objCommand = New Lorvelio.Interop.MCMDAPI.NCMCommand

                Catch ex As Exception
                    blnError = True
                    Me.AllExceptionHandler(strFunctionName, strParameters, ex)
                Finally
                    Me.LogMessage(strFunctionName, strParameters, strLogMessage, Enumerations.LoggingLevelEnum.logSet, blnError)
                End Try
            End SyncLock
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Get last error message from command API
        ''' </summary>
        ''' <returns>A string that holds the last error message.</returns>
        ''' -----------------------------------------------------------------------------
        Public Function GetLastErrorMessage() As String
            ' Returns Nothing when there is no command object. A failure from the command object
            ' goes through AllExceptionHandler and is rethrown, and the call is logged at logAll
            ' either way.
            Dim strLastErrorMessage As String = Nothing
            Dim strParameters As String = ""
            Dim strLogMessage As String = ""
            Dim strFunctionName As String = "GetLastErrorMessage"
            Dim strCriticalMessage As String = ""

            Try
                If Not Me.m_objCommand Is Nothing Then
                    strLastErrorMessage = Me.m_objCommand.GetLastErrorMsg()
                End If
            Catch ex As Exception
                AllExceptionHandler(strFunctionName, strParameters, ex)
            Finally
                LogMessage(strFunctionName, strParameters, Enumerations.LoggingLevelEnum.logAll)
            End Try
            Return strLastErrorMessage
        End Function

        ''' <summary>
        ''' Shortcut setters for this instance's logging threshold; other instances keep their own
        ''' level.
        ''' </summary>
        Public Sub SetLoggingLevelToAll()
            SetLoggingLevel(Enumerations.LoggingLevelEnum.logAll)
        End Sub

        Public Sub SetLoggingLevelToGet()
            SetLoggingLevel(Enumerations.LoggingLevelEnum.logGet)
        End Sub

        Public Sub SetLoggingLevelToSet()
            SetLoggingLevel(Enumerations.LoggingLevelEnum.logSet)
        End Sub
        Public Function GetLoggingLevel() As Enumerations.LoggingLevelEnum
            Return Me.m_enLoggingLevel
        End Function

        Protected Sub SetLoggingLevel(ByVal enLoggingLevel As Enumerations.LoggingLevelEnum)
            ' Takes the shared base lock, so it waits while another instance is translating an
            ' error code or unlocking the tool API.
            SyncLock m_objBaseLock
                Me.m_enLoggingLevel = enLoggingLevel
            End SyncLock
        End Sub

        Protected Sub UnlockApI()
            ' Has no effect unless the shared tool API object was created during construction.
            SyncLock m_objBaseLock
                If Not m_objFCommand Is Nothing Then
                    m_objFCommand.UnLockApi()
                End If
            End SyncLock
        End Sub

        Protected Sub CheckErrorCode2(ByVal intReturnErrorCode As Integer, ByVal strSource As String)
            ' Turns a tool-setting API return code into an exception. FUNCTION_OK returns quietly,
            ' positive codes throw ApplicationException with a fixed description, and negative
            ' codes throw NotSupportedException carrying the command object's last error text. The
            ' whole translation runs under the shared base lock.
            SyncLock m_objBaseLock
                Dim strErrorMessage As String = ""
                Dim strCriticalMessage As String = ""
                Dim strParameters As String = ""
                Dim strExceptionCode As String = ""
                Dim strFunctionName As String = "CheckErrorCode2"
                Dim strDescription As String = ""

                Try
                    strParameters &= "("
                    strParameters &= String.Format("intReturnErrorCode {0}", intReturnErrorCode.ToString())
                    strParameters &= ", "
                    strParameters &= String.Format("strSource {0}", strSource)
                    strParameters &= ") - "

                    ' No error (normal termination)
                    If intReturnErrorCode = FUNCTION_OK Then
                        Return
                    End If

                    ' API function error
                    If 0 < intReturnErrorCode Then

                        ' Get an error code
                        strExceptionCode = GetErrorCode(0)

                        Select Case intReturnErrorCode
                            Case 11
                                strDescription = "Easy modeling API call error.  When an error returns by easy modeling API call"
                            Case 21
                                strDescription = "Command API call error.  (COM error) When an error returns to a return value by command API call"
                            Case 31
                                strDescription = "Data API error.  When an error returns by data API call"
                            Case 41
                                strDescription = "MMFC API call error.  When an error returns to a return value by MMFC API call"
                            Case 1001
                                strDescription = "Easy operation functional (OSP-P300) specification off-error. When tool setting API is called in the state of easy operation functional (OSP-P300) specification OFF"
                            Case 1002
                                strDescription = "Tool operation cannot be performed while other application is currently in Edit Tool Data mode such as Attach/Detach/Edit Tool Data/Insert Tool/Register Tool Data/Delete Tool Data or current NC running condition."
                            Case 1003
                                strDescription = "Tool setting API Parameter error : The NULL check error of an argument " & vbTab & "When NULL is specified to a pointer type argument"
                            Case 1004
                                strDescription = "Invalid Tool number."
                            Case 1005
                                strDescription = "Invalid Tool Kind for current NC specification"
                            Case 1006
                                strDescription = "Invalid Tool Diameter Kind for current NC specification"
                            Case 1007
                                strDescription = "Invalid Tool Weight Kind for current NC specification"
                            Case 1008
                                strDescription = "Invalid Tool Height Kind for current NC specification"
                            Case 1009
                                strDescription = "Tool setting API Parameter error : The abnormalities in the maximum speed.  When the maximum speed is not right"
                                strDescription = "Invalid Tool Height Kind for current NC specification"
                            Case 1010
                                strDescription = "Tool setting API Parameter error : The abnormalities in ATC.  When the value of ATC is not right"
                            Case 1011
                                strDescription = "Tool setting API Parameter error : The abnormalities in through coolant.  When the value of through coolant is not right"
                            Case 1012
                                strDescription = "Tool setting API Parameter error : The abnormalities in a tool operation type.  When a tool operation type is not right"
                            Case 1013
                                strDescription = "Invalid Actual Tool number"
                            Case 1014
                                strDescription = "Tool setting API With no tool registration opening.  When there is no opening at the time of tool registration"
                            Case 1015
                                strDescription = "Tool already registered in the system"
                            Case 1016
                                strDescription = "Tool operation can only be performed on registered tool."
                            Case 1017
                                strDescription = "Tool operation error.   Tool is currently inserted in ATC table or in Spindle/Next Tool."
                            Case 1018
                                strDescription = "Tool operation can only perform on tools existing in ATC table/Spindle."
                            Case 1019
                                strDescription = "Tool setting API Abnormalities in dummy tool specification.  When a dummy tool is specified"
                            Case 1020
                                strDescription = "Tool operation cannot be performed while machine is not in MANUAL mode."
                            Case 1021
                                strDescription = "Tool setting API The present tool.  When the specified tool is the present implement"
                            Case 1022
                                strDescription = "Tool operation cannot be performed on tool current registered as Next Tool."
                            Case 1023
                                strDescription = "Tool operation cannot be performed while NC is executing"
                            Case 9999
                                strDescription = "Unknown - When tool setting API is not able to be normally performed by other factors"
                            ' A code with no description still throws, with its numeric value
                            ' placed in the message.
                            Case Else
                                strDescription = String.Format("Unknown Error code {0} returned from Command API", intReturnErrorCode.ToString())
                        End Select
                        strErrorMessage = String.Format("{0} Failed in {1} - {2}", strExceptionCode, strSource, strDescription)
                        ' Thrown inside the Try, so the matching catch clause below rethrows it
                        ' with its type kept.
                        Throw New ApplicationException(strErrorMessage)

                        ' Area, system error
                    ElseIf intReturnErrorCode < 0 Then

                        ' Get an error code
                        Select Case intReturnErrorCode
                            ' Negative codes not listed here leave strErrorMessage empty, yet the
                            ' NotSupportedException below is still thrown.
                            Case -1
                                strExceptionCode = GetErrorCode(0)
                                strErrorMessage = String.Format("{0} Failed in {1} - {2}", strExceptionCode, strSource, String.Format("{0} - {1}", "Invalid operation", Me.m_objCommand.GetLastErrorMsg))

                            Case -2
                                strExceptionCode = GetErrorCode(0)
                                strErrorMessage = String.Format("{0} Failed in {1} - {2}", strExceptionCode, strSource, String.Format("{0} - {1}", "Invalid subscript index", Me.m_objCommand.GetLastErrorMsg))

                            Case -3
                                strExceptionCode = GetErrorCode(0)
                                strErrorMessage = String.Format("{0} Failed in {1} - {2}", strExceptionCode, strSource, String.Format("{0} - {1}", "Invalid Axis/Minor index", Me.m_objCommand.GetLastErrorMsg))

                            Case -4
                                strExceptionCode = GetErrorCode(0)
                                strErrorMessage = String.Format("{0} Failed in {1} - {2}", strExceptionCode, strSource, String.Format("{0} - {1}", "Invalid style assignment", Me.m_objCommand.GetLastErrorMsg))

                            Case -5
                                strExceptionCode = GetErrorCode(0)
                                strErrorMessage = String.Format("{0} Failed in {1} - {2}", strExceptionCode, strSource, String.Format("{0} - {1}", "No specification", Me.m_objCommand.GetLastErrorMsg))

                            Case -8
                                strExceptionCode = GetErrorCode(0)
                                strErrorMessage = String.Format("{0} Failed in {1} - {2}", strExceptionCode, strSource, String.Format("{0} - {1}", "Invalid sub system for this operation", Me.m_objCommand.GetLastErrorMsg))

                            Case -9
                                strExceptionCode = GetErrorCode(0)
                                strErrorMessage = String.Format("{0} Failed in {1} - {2}", strExceptionCode, strSource, String.Format("{0} - {1}", "Invalid parameter index range", Me.m_objCommand.GetLastErrorMsg))

                        End Select
                        Throw New NotSupportedException(strErrorMessage)
                    End If

                    ' Unexpected exception
                Catch ex As ArgumentOutOfRangeException
                    ' The three exception types built above pass through with their type kept.
                    ' Anything else, such as a failure reading the last error message, is logged
                    ' and rethrown as Exception with detail number 5000 from
                    ' GetExceptionErrorCode(0).
                    Throw ex
                Catch ex As NotSupportedException
                    Throw ex
                Catch ex As ApplicationException
                    Throw ex
                Catch ex As Exception
                    LogExceptionMessage(strFunctionName, strParameters, ex.ToString)
                    strExceptionCode = GetExceptionErrorCode(0)
                    strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, String.Format("{0}", ex.Message))
                    Throw New Exception(strErrorMessage)
                End Try
            End SyncLock
        End Sub
        Protected Function GetControlType() As Enumerations.ControlTypeEnum
            ' Returns the shared control type fixed during the first construction.
            Return m_enControlType
        End Function

        Protected Sub CheckErrorCode(ByVal intReturnErrorCode As Integer, ByVal strSource As String)
            ' Translates a command or panel API return code. FUNCTION_OK and unlisted negative
            ' codes return normally, every positive code throws ApplicationException, and listed
            ' negative codes throw NotSupportedException. Unlike CheckErrorCode2, positive codes
            ' other than 10, 20 and 30 to 35 use the command object's last error message, and
            ' messages read "Failed to" rather than "Failed in".
            Dim strErrorMessage As String
            Dim strParameters As String = ""
            Dim strFunctionName As String = "CheckErrorCode"
            Dim strCriticalMessage As String = ""
            Dim strExceptionCode As String = ""
            Dim intExceptionErrorCode As Integer = 4

            Try
                SyncLock m_objBaseLock
                    strParameters &= "("
                    strParameters &= String.Format("intReturnErrorCode {0}", intReturnErrorCode.ToString())
                    strParameters &= ", "
                    strParameters &= String.Format("strSource {0}", strSource)
                    strParameters &= ") - "

                    ' No error (normal termination)
                    If intReturnErrorCode = FUNCTION_OK Then

                        ' API function error
                    ElseIf 0 < intReturnErrorCode Then

                        ' Get an error code
                        strExceptionCode = GetErrorCode(0)

                        ' For example, code 32 from source "ChangeScreen" throws
                        ' ApplicationException "<code> Failed to ChangeScreen - Error Code 32 -
                        ' Screen Change operation is time-out".
                        Select Case intReturnErrorCode
                            Case 10
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, "Error Code 10 - Abnormal Panel Mode Operation")
                            Case 20
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, "Error Code 20 - Abnormal Panel Group Operation")
                            Case 30
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, "Error Code 30 - Error in mapping screen change")
                            Case 31
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, "Error Code 31 - Softswitch cannot perform screen change operation due to short-cut key")
                            Case 32
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, "Error Code 32 - Screen Change operation is time-out")
                            Case 33
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, "Error Code 33 - All panel operation failures")
                            Case 34
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, "Error Code 34 - Some panel operations can perform operation")
                            Case 35
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, "Error Code 35 - Softswitch cannot perform screen change operation")
                            Case Else
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, Me.m_objCommand.GetLastErrorMsg)
                        End Select
                        Throw New ApplicationException(strErrorMessage)

                        ' Area, system error
                    ElseIf intReturnErrorCode < 0 Then

                        ' Get an error code
                        Select Case intReturnErrorCode
                            Case -1
                                strExceptionCode = GetErrorCode(0)
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, String.Format("{0} - {1}", "Invalid operation", Me.m_objCommand.GetLastErrorMsg))
                                Throw New NotSupportedException(strErrorMessage)
                            Case -2
                                strExceptionCode = GetErrorCode(0)
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, String.Format("{0} - {1}", "Invalid subscript index", Me.m_objCommand.GetLastErrorMsg))
                                Throw New NotSupportedException(strErrorMessage)
                            Case -3
                                strExceptionCode = GetErrorCode(0)
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, String.Format("{0} - {1}", "Invalid Axis/Minor index", Me.m_objCommand.GetLastErrorMsg))
                                Throw New NotSupportedException(strErrorMessage)
                            Case -4
                                strExceptionCode = GetErrorCode(0)
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, String.Format("{0} - {1}", "Invalid style assignment", Me.m_objCommand.GetLastErrorMsg))
                                Throw New NotSupportedException(strErrorMessage)
                            Case -5
                                strExceptionCode = GetErrorCode(0)
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, String.Format("{0} - {1}", "No specification", Me.m_objCommand.GetLastErrorMsg))
                                Throw New NotSupportedException(strErrorMessage)
                            Case -8
                                strExceptionCode = GetErrorCode(0)
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, String.Format("{0} - {1}", "Invalid sub system for this operation", Me.m_objCommand.GetLastErrorMsg))
                                Throw New NotSupportedException(strErrorMessage)
                            Case -9
                                strExceptionCode = GetErrorCode(0)
                                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, String.Format("{0} - {1}", "Invalid parameter index range", Me.m_objCommand.GetLastErrorMsg))
                                Throw New NotSupportedException(strErrorMessage)
                        End Select
                    End If
                End SyncLock

                ' Unexpected exception
            Catch ex As ArgumentOutOfRangeException
                ' Same pass-through and 5000-offset wrapping as in CheckErrorCode2.
                Throw ex
            Catch ex As NotSupportedException
                Throw ex
            Catch ex As ApplicationException
                Throw ex
            Catch ex As Exception
                LogExceptionMessage(strFunctionName, strParameters, ex.ToString)
                strExceptionCode = GetExceptionErrorCode(0)
                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, String.Format("{0}", ex.Message))
                Throw New Exception(strErrorMessage)
            End Try
        End Sub

        Protected Sub ThrowAE(ByVal strMessage As String, ByVal strError As String)
            ' Always throws ApplicationException with detail number 0000, so ThrowAE("read tool",
            ' "not found") gives "<code> Failed to read tool - not found".
            Dim strErrorMessage As String = ""
            Dim strExceptionCode As String = ""

            strExceptionCode = GetErrorCode(0)
            strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strMessage, strError)
            Throw New ApplicationException(strErrorMessage)
        End Sub

        Protected Sub ThrowNE(ByVal intFunctionId As Integer, ByVal strMessage As String, ByVal strError As String)
            ' Like ThrowAE, but it throws NotSupportedException and puts intFunctionId in the
            ' code's last four digits, so 12 becomes 0012.
            Dim strErrorMessage As String = ""
            Dim strExceptionCode As String = ""

            strExceptionCode = GetErrorCode(intFunctionId)
            strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strMessage, strError)
            Throw New NotSupportedException(strErrorMessage)
        End Sub
        Protected Sub ThrowNE(ByVal strMessage As String, ByVal strError As String)
            ' This overload adds no error code prefix, so the message starts directly with "Failed
            ' to".
            Dim strErrorMessage As String = ""
            strErrorMessage = String.Format("Failed to {0} - {1}", strMessage, strError)
            Throw New NotSupportedException(strErrorMessage)
        End Sub
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Handle all exceptions thrown in code
        ''' </summary>
        ''' <param name="strFunctionName">strFunctionName is a string used to store the function name</param>
        ''' <param name="strParameters">strParameters is a string holding list of parameters
        ''' seperated by the comma e.g. param1,param2,param3 etc</param>
        ''' <param name="objEx">Exception object which stores information about the error</param>
        ''' -----------------------------------------------------------------------------
        Protected Sub AllExceptionHandler(ByVal strFunctionName As String, ByRef strParameters As String, ByRef objEx As System.Exception)
            ' Always throws, and each branch writes an exception log entry first.
            ' ArgumentOutOfRangeException derives from ArgumentException, so it must be tested
            ' before the ArgumentException branch; it is turned into ApplicationException.
            ' ApplicationException and NotSupportedException keep their type, re-created with the
            ' original as inner exception. Other ArgumentExceptions become NotSupportedException
            ' with a class-qualified message, and everything else becomes a plain Exception.
            Dim strErrorMessage As String = ""

            If TypeOf objEx Is ArgumentOutOfRangeException Then     'don't log and just track
                Me.LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)
                Throw New ApplicationException(objEx.Message, objEx)
            ElseIf TypeOf objEx Is ApplicationException Then    'don't log and just track
                Me.LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)
                Throw New ApplicationException(objEx.Message, objEx)
            ElseIf TypeOf objEx Is NotSupportedException Then    'don't log and just track
                Me.LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)
                Throw New NotSupportedException(objEx.Message, objEx)
            ElseIf TypeOf objEx Is ArgumentException Then 'do log for unhandled exception

                strErrorMessage = String.Format("Exception occurs in {0}.{1}{2}: {3}", m_strClassName, strFunctionName, strParameters, objEx.Message)
                Me.LogExceptionMessage(strFunctionName, strParameters, strErrorMessage)
                Throw New NotSupportedException(strErrorMessage, objEx)
            Else 'do log for unhandled exception

                strErrorMessage = String.Format("Exception occurs in {0}.{1}{2}: {3}", m_strClassName, strFunctionName, strParameters, objEx.ToString)
                Me.LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)
                strErrorMessage = String.Format("Exception occurs in {0}.{1}{2}: {3}", m_strClassName, strFunctionName, strParameters, objEx.Message)
                Throw New Exception(objEx.Message, objEx)
            End If
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Log an exception message
        ''' </summary>
        ''' <param name="strFunctionName">strFunctionName is a string used to store the function name</param>
        ''' <param name="strParameters">strParameters is a string holding list of parameters
        ''' seperated by the comma e.g. param1,param2,param3 etc</param>
        ''' <param name="strError">Error to be logged</param>
        ''' -----------------------------------------------------------------------------
        Private Sub LogExceptionMessage(ByVal strFunctionName As String, ByRef strParameters As String, ByRef strError As String)
            ' Written regardless of the instance's logging threshold; a logger failure is rethrown
            ' as Exception naming the function and its parameters.
            Try
                m_objLoggingService.Log(m_strFullLoggingName, Me.m_strClassName, strFunctionName, strParameters, strError, CType(1, ApiLog2.LoggingLevelEnum))
            Catch ex As Exception
                Throw New Exception(String.Format("Failed to log for function name {0}, function parameters {1}, logging level {2} - {3})", strFunctionName, strParameters, Enumerations.LoggingLevelEnum.logException.ToString, ex.Message), ex)
            End Try
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Log a message with the current executing assembly name
        ''' </summary>
        ''' <param name="strFunctionName">strFunctionName is a string used to store the function name</param>
        ''' <param name="strParameters">strParameters is a string holding list of parameters
        ''' seperated by the comma e.g. param1,param2,param3 etc</param>
        ''' <param name="enLoggingLevel">Logging level </param>
        ''' -----------------------------------------------------------------------------
        Protected Sub LogMessage(ByVal strFunctionName As String, ByRef strParameters As String, ByVal enLoggingLevel As Enumerations.LoggingLevelEnum)

            Try
                ' This three-argument form records the entry assembly name as the message text, so
                ' the entry only marks that the function ran.
                If Me.m_enLoggingLevel >= enLoggingLevel Then
                    m_objLoggingService.Log(m_strFullLoggingName, Me.m_strClassName, strFunctionName, strParameters, Me.m_strEntryAssembly, enLoggingLevel)
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("Failed to log for function name {0}, function parameters {1}, logging level {2} - {3})", strFunctionName, strParameters, enLoggingLevel.ToString, ex.Message), ex)
            End Try
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Log a message with the current executing assembly name and if there
        ''' is any exception, that exception.
        ''' </summary>
        ''' <param name="strFunctionName">strFunctionName is a string used to store the function name</param>
        ''' <param name="strParameters">strParameters is a string holding list of parameters
        ''' seperated by the comma e.g. param1,param2,param3 etc</param>
        ''' <param name="strLogMessage">LogMessage to be logged</param>
        ''' <param name="enLoggingLevel">Logging level</param>
        ''' <param name="blnError">Boolean to indicate if there was any exception.
        ''' Logging will only be done if there was no exception</param>
        ''' <remarks>
        ''' If there is any exception, then don't log this function to the log file, instead only
        ''' log the original exception only
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Protected Sub LogMessage(ByVal strFunctionName As String, ByVal strParameters As String, ByRef strLogMessage As String, ByVal enLoggingLevel As Enumerations.LoggingLevelEnum, ByVal blnError As Boolean)

            Try
                ' Nothing is written on error, because the exception path has already logged.
                ' strLogMessage is ByRef, so the caller's variable also gains the entry-assembly
                ' prefix.
                If blnError = False Then
                    strLogMessage = String.Format("{0} - {1}", Me.m_strEntryAssembly, strLogMessage)
                    If Me.m_enLoggingLevel >= enLoggingLevel Then
                        m_objLoggingService.Log(m_strFullLoggingName, Me.m_strClassName, strFunctionName, strParameters, strLogMessage, enLoggingLevel)
                    End If
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("Failed to log for function name {0}, function parameters {1},logging level {2} - {3}", strFunctionName, strParameters, enLoggingLevel.ToString, ex.Message), ex)
            End Try
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' It converts millimeter to inch. 
        ''' </summary>
        ''' <param name="dblValue">dblValue is a value (in millimeter) to be converted to inch if the value of member variable m_intDataUnit is greater than 0</param>
        ''' <returns>A double value of converted inch (dblValue/25.4) if m_intDataUnit is greater than 0, otherwise a double value of dblValue without conversion</returns>
        ''' <remarks>
        ''' If Me.m_intDataUnit is greater than 0, it means the data unit is set in inch. 
        ''' Therefore the value should be converted to inch before passing to command API. 
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Protected Function ConvertUnitToInch(ByVal dblValue As Double) As Double
            ' With inch units, 10 mm is 0.3937007…; adding 0.00005 and scaling by 10000 gives
            ' 3937.507…, which is truncated to 3937, so 0.3937 is returned. With m_intDataUnit at
            ' 0 or less, the value comes back unchanged.
            If Me.m_intDataUnit > 0 Then
                dblValue = RoundToLarger((dblValue / 25.4), 4)
            End If

            Return dblValue
        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' 現在の単位系インチ(1)のときに、
        ''' 引数で渡された小数点単位の値をインチ単位からミリ単位に変換して返します.
        ''' </summary>
        ''' <param name="dblValue">単位系現在の初期小数点単位</param>
        ''' <returns>mm係数系現在の単位系がインチの場合、ミリ単位に変換された値</returns>
        ''' -----------------------------------------------------------------------------
        Protected Function ConvertUnitToMM(ByVal dblValue As Double) As Double

            ' With inch units, 1.5 in is 38.1 mm; adding 0.0005 and scaling by 1000 gives 38100.5,
            ' which is truncated to 38100, so 38.1 is returned.
            If Me.m_intDataUnit > 0 Then
                dblValue = RoundToLarger((dblValue * 25.4), 3)
            End If

            Return dblValue

        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' It rounds up the double value to the nth (intPrecision) decimal point position.
        ''' The method of rounding to the nth decimal point position is based on the Api
        ''' Specification Ver 9.2.
        ''' </summary>
        ''' <param name="dblValue">dblValue is a value to be rounded</param>
        ''' <param name="intPrecision">intPrecision is number of decimal point position(s)
        ''' to be rounded to</param>
        ''' <returns>Returns the rounded to the nth (intPrecision) decimal point position described
        ''' in the Api Specification Ver 9.2</returns>
        ''' <remarks>
        ''' throw Exception
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Protected Function RoundToLarger(ByVal dblValue As Double, ByVal intPrecision As Integer) As Double
            ' Rounds half away from zero. Half a unit of the last kept digit is added (subtracted
            ' for negatives), the value is scaled up, Fix truncates toward zero and the result is
            ' scaled back. At precision 2, 2.718 becomes 2.723, then 272.3, then 272, so 2.72;
            ' -2.71828 becomes -272.328, truncated to -272, so -2.72.
            Dim adjustvalue As Double
            Dim strFunctionName As String = "RoundToLarger"
            Dim strParameters As String = ""
            Dim strCriticalMessage As String = ""
            Dim strLogMessage As String = ""
            Dim blnError As Boolean = False

            Dim intResult As Integer = 0
            Dim dblTempResult As Double = 0.0
            Dim dblAdjustedValue1 As Double = 0.0
            Dim dblAdjustedValue2 As Double = 0.0

            Try
                ' 端数処理に使用する数
                adjustvalue = 5 / (10 ^ (intPrecision + 1))


                ' マイナス値判定

                If (dblValue < 0) Then
                    ' マイナス値

                    adjustvalue = adjustvalue * (-1)


                End If

                ' 丸め値-補正数値
                dblAdjustedValue1 = dblValue + adjustvalue

                ' 丸め値-補正数値(桁上げ)
                dblAdjustedValue2 = dblAdjustedValue1 * (10 ^ intPrecision)

                ' 丸め値-切り捨て処理
                dblTempResult = Fix(dblAdjustedValue2)

                ' 丸め値-桁下げ
                dblTempResult = dblTempResult / (10 ^ intPrecision)
                RoundToLarger = dblTempResult

            Catch appEx As ApplicationException
                Throw appEx
            Catch ex As Exception
                ' Exceptions other than ApplicationException are shown in a message box, and the
                ' function then returns 0 because its result was never assigned.
                MsgBox(strFunctionName & vbCrLf & ex.Message)
            Finally

            End Try

        End Function

        Protected Sub ValidateFunction(ByVal intFunctionIndex As Integer, ByVal intFunctionErrorCode As Integer, ByVal strSource As String)
            ' Throws NotSupportedException when this instance's feature slot at intFunctionIndex
            ' is False, putting intFunctionErrorCode in the code. Indices outside 0 to 9 make
            ' GetValue throw IndexOutOfRangeException instead. Slots 4 to 9 are never filled, so
            ' validating them always throws.
            Dim blnFunctionSet As Boolean = False

            ' Slot 2, for example, holds the MOP tool option that was read from the registry
            ' during the first construction.
            blnFunctionSet = CBool(Me.m_arFunctionList.GetValue(intFunctionIndex))
            If blnFunctionSet = False Then
                Dim strErrorMessage As String = ""
                Dim strExceptionCode As String = ""
                strExceptionCode = GetErrorCode(intFunctionErrorCode)
                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, "Invalid Operation - Function cannot be supported by current NC version")
                Throw New NotSupportedException(strErrorMessage)
            End If

        End Sub

        Protected Sub ValidateFeatureSet(ByVal intFeatureSetIndex As Integer, ByVal strSource As String)
            ' Same check as ValidateFunction, except the code always ends in 0000.
            Dim blnFunctionSet As Boolean = False

            blnFunctionSet = CBool(Me.m_arFunctionList.GetValue(intFeatureSetIndex))
            If blnFunctionSet = False Then
                Dim strErrorMessage As String = ""
                Dim strExceptionCode As String = ""
                strExceptionCode = GetErrorCode(0)
                strErrorMessage = String.Format("{0} Failed to {1} - {2}", strExceptionCode, strSource, "Invalid Operation - Function cannot be supported by current NC version")
                Throw New NotSupportedException(strErrorMessage)
            End If
        End Sub

        Protected Sub ValidateControlType(ByVal intControlType As Integer, ByVal strSource As String, ByVal enValidateLevel As Enumerations.ValidateLevelEnum)
            ' Compares the shared control type with intControlType. Exact needs equality,
            ' SameOrHigher and SameOrLower compare the enum values numerically, and All treats
            ' both as bit flags and passes when they share any bit. An unknown level throws before
            ' any check. On failure, the current control type's name is appended directly after
            ' the description.
            Dim blnCheckFailed As Boolean = False
            Dim strExceptionCode As String = ""
            Dim strErrorMessage As String = ""
            Dim intLevel As Integer

            intLevel = enValidateLevel

            Select Case enValidateLevel
                Case Enumerations.ValidateLevelEnum.Exact
                    If m_enControlType <> intControlType Then
                        blnCheckFailed = True
                    End If
                Case Enumerations.ValidateLevelEnum.SameOrHigher
                    If m_enControlType < intControlType Then
                        blnCheckFailed = True
                    End If
                Case Enumerations.ValidateLevelEnum.SameOrLower
                    If m_enControlType > intControlType Then
                        blnCheckFailed = True
                    End If
                Case Enumerations.ValidateLevelEnum.All
                    If (m_enControlType And intControlType) = 0 Then
                        blnCheckFailed = True
                    End If
                Case Else
                    Throw New NotSupportedException(String.Format("Invalid validate level = {0}", intLevel.ToString))
            End Select

            If blnCheckFailed = True Then
                strExceptionCode = GetErrorCode(0)
                strErrorMessage = String.Format("{0} Failed to {1} - {2}{3}", strExceptionCode, strSource, "Invalid Operation - Function cannot be supported by current control type", [Enum].GetName(GetType(Enumerations.ControlTypeEnum), m_enControlType))
                Throw New NotSupportedException(strErrorMessage)
            End If
        End Sub

        'This method is used to check license file
        Private Sub CheckLicense(ByVal strFeatureName As String, ByVal strFeatureVersion As String, ByVal strFeatureLabel As String, ByVal strLicensePath As String)
            ' Blank or whitespace-only names and versions throw ApplicationException, and an
            ' ApplicationException from CheckOut passes through unchanged, while other failures
            ' are wrapped as Exception. In the P200 check and CheckFeatures an
            ' ApplicationException only marks the feature as unavailable, while any other
            ' exception aborts construction.
            Dim tmpLogMessage As String = ""
            Dim tmpParameters As String = ""
            Dim tmpFunctionName As String = "CheckLicense"
            Dim tmpCriticalMessage As String = ""
            Dim tmpIndex As Integer = 1000

            Dim blnError As Boolean = False
            Try
                tmpLogMessage = String.Format("Get feature name '{0}', feature version '{1}' at file location '{2}'", strFeatureName, strFeatureVersion, strLicensePath)

                If Len(Trim(strFeatureName)) = 0 Then
                    Throw New ApplicationException("License Feature Name must not be blank.")
                End If

                If Len(Trim(strFeatureVersion)) = 0 Then
                    Throw New ApplicationException("License Feature Version must not be blank.")
                End If


                m_objLicenseMgr.CheckOut(strFeatureName, strFeatureVersion, strFeatureLabel, strLicensePath)

            Catch ex As ApplicationException
                Throw ex

            Catch ex As Exception
                Throw New Exception("Exception occurs in CheckLicense - " & ex.ToString, ex)

            Finally

            End Try
        End Sub

        Private Sub CreateLoggingService()
            ' Creates this instance's logger once; a later call keeps the existing one.
            If m_objLoggingService Is Nothing Then
                m_objLoggingService = New ApiLog2.CApiLog(CType(2, ApiLog2.LoggingLevelEnum))
            End If
        End Sub

        Private Function GetErrorCode(ByVal intErrorCode As Integer) As String
            ' Builds "E" + LIBRARY_ID + class id + the number padded to at least four digits, so
            ' 12 gives "0012" and 12345 stays "12345".
            Return String.Format("E{0}{1}{2:0000}", LIBRARY_ID, m_strClassId, intErrorCode)
        End Function
        Private Function GetErrorNumberFromErrorMessage(ByVal strErrorCode As String) As String
            ' Returns the first 12 characters; a shorter string makes Substring throw
            ' ArgumentOutOfRangeException.
            Return strErrorCode.Substring(0, 12)
        End Function
        Private Function GetExceptionErrorCode(ByVal intErrorCode As Integer) As String
            ' Same format with 5000 added, so detail 0 becomes 5000 and marks an unexpected
            ' exception rather than an API return code.
            intErrorCode = intErrorCode + 5000
            Return String.Format("E{0}{1}{2:0000}", LIBRARY_ID, m_strClassId, intErrorCode)
        End Function

        Private Sub CheckFeatures()
            ' Builds the shared master feature list during the first construction, in a fixed
            ' order that the indices used by ValidateFunction depend on, and then reads the ATC
            ' type. m_arMasterFunctionList and m_objLicenseMgr must be created before this runs.
            Dim tmpLogMessage As String = ""
            Dim tmpParameters As String = ""
            Dim tmpFunctionName As String = "CheckFeatures"
            Dim tmpCriticalMessage As String = ""

            Dim blnError As Boolean = False
            Dim strCriticalMessage As String = ""
            Dim strErrorMessage As String = ""
            Dim blnNA As Boolean = False

            Try
                tmpParameters &= "("
                tmpParameters &= ") - "
                tmpLogMessage = String.Format("{0}{1}", tmpFunctionName, tmpParameters)

                ' A missing licence file aborts construction before any slot is added.
                If File.Exists(m_strLicenseFileName) = False Then
                    strCriticalMessage = String.Format("Cannot find license file {0}", m_strLicenseFileName)
                    Throw New ApplicationException(strCriticalMessage)
                End If

                ' Slot 0 is always False.
                m_arMasterFunctionList.Add(False)


                'Check Customized 8 digits tool id feature
                m_strFeatureName = "Lorvelio.MC.8DigitsToolID"
                m_strFeatureLabel = "8DigitsToolID"
                ' Slot 1 is True only if the eight-digit tool id feature checks out. A missing
                ' licence leaves it False; any other failure aborts construction.
                Try
                    CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)
                    blnNA = True
                Catch ex As ApplicationException
                    blnNA = False
                Catch ex As Exception
                    Throw
                End Try
                m_arMasterFunctionList.Add(blnNA)


                ' MOP tool feature
                blnNA = False
                ' Slot 2 comes from the registry: "1" means available, and "0" or a missing value
                ' means not. An unexpected value, a missing key (OpenSubKey returns Nothing) or
                ' any read error also gives False instead of failing.
                Try
                    Dim rkMachineKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(MOP_TOOL_SUB_KEY)
                    Dim objValue As String = rkMachineKey.GetValue(MOP_TOOL_KEY, "0")
                    rkMachineKey.Close()
                    If objValue = "1" Then
                        blnNA = True
                    ElseIf objValue = "0" Then
                        blnNA = False
                    Else
                        strCriticalMessage = String.Format("Cannot determine MOP Tool option configured on current machine spec")
                        Throw New ApplicationException(strCriticalMessage)
                    End If
                Catch ex As Exception
                    blnNA = False ' Default is N/A
                End Try
                m_arMasterFunctionList.Add(blnNA)

                ' User Alarm feature
                m_strFeatureName = "Lorvelio.MC.UserAlarm"
                m_strFeatureLabel = "Lorvelio.MC.UserAlarm"
                ' Slot 3 is the user alarm licence, following the same rules as slot 1.
                Try
                    CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)
                    blnNA = True
                Catch ex As ApplicationException
                    blnNA = False
                Catch ex As Exception
                    Throw
                End Try
                m_arMasterFunctionList.Add(blnNA)

                ' No inner Try covers this read. A missing key gives Nothing, so GetValue throws,
                ' and the failure is wrapped as Exception and aborts construction.
                ' MOP_TOOL_SUB_KEY and API_NOTIFIER_SUB_KEY hold the same key path.
                Dim rkMachineKey1 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(API_NOTIFIER_SUB_KEY)
                Dim objValue1 As String = rkMachineKey1.GetValue(ATC_TYPE_KEY, "0")
                rkMachineKey1.Close()

                ' A registry value of "0", which is also the default when the value is absent,
                ' maps to 1 (RandomMemory in GetATCType), and "1" maps to 2 (FixedAddress); any
                ' other string throws.
                If objValue1 = "0" Then
                    m_intATCType = 1
                ElseIf objValue1 = "1" Then
                    m_intATCType = 2
                Else
                    strCriticalMessage = String.Format("Cannot determine ATC Type configured on current machine spec")
                    Throw New ApplicationException(strCriticalMessage)
                End If

            Catch ex As ApplicationException
                Throw ex
            Catch ex As Exception
                Throw New Exception(String.Format("Exception occurs in CheckFeatures - {0}", ex.ToString))
            Finally
                ' blnError is never set in this method, so this entry is written at logAll
                ' whenever the threshold allows, even when a check above failed.
                Me.LogMessage(tmpFunctionName, tmpParameters, tmpLogMessage, Enumerations.LoggingLevelEnum.logAll, blnError)
            End Try
        End Sub
        Friend Function GetATCType() As Enumerations.ATCTypesEnum
            ' Valid only after the first construction has run CheckFeatures; before that
            ' m_intATCType is -1 and this throws.
            If m_intATCType = 1 Then
                Return Enumerations.ATCTypesEnum.RandomMemory
            ElseIf m_intATCType = 2 Then
                Return Enumerations.ATCTypesEnum.FixedAddress
            End If
            Throw New ApplicationException("Invalid ATC Type configured for current machine specification")
        End Function

        Private Sub DetectControlType()
            ' Reads the control type code from the current user's registry hive and maps 32, 16,
            ' 8, 4, 2 and 1 to P300M, P300SMP, P300L, P300SLP, P200 and P100. A missing key, a
            ' missing value (converted to 0) or any other number throws. Every failure is rethrown
            ' as a plain Exception carrying only the message, which aborts construction.
            Dim control As Integer

            ' Open User Registry
            Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

            Try

                ' Open Registry of Thinc-API
                regKey = regKey.OpenSubKey(m_strRegistryThincApi)
                If Not regKey Is Nothing Then

                    ' Read data from Registry of "Thinc-API":"OSPCONTROL"
                    control = CType(regKey.GetValue(m_strRegistryThincApiOspControl), Integer)
                    Select Case control
                        Case 32
                            m_enControlType = Enumerations.ControlTypeEnum.P300M
                            Exit Select
                        Case 16
                            m_enControlType = Enumerations.ControlTypeEnum.P300SMP
                            Exit Select
                        Case 8
                            m_enControlType = Enumerations.ControlTypeEnum.P300L
                            Exit Select
                        Case 4
                            m_enControlType = Enumerations.ControlTypeEnum.P300SLP
                            Exit Select
                        Case 2
                            m_enControlType = Enumerations.ControlTypeEnum.P200
                            Exit Select
                        Case 1
                            m_enControlType = Enumerations.ControlTypeEnum.P100
                            Exit Select
                        Case Else
                            Dim strCriticalMessage As String = String.Format("Cannot detect control type {0}", control.ToString())
                            Throw New ApplicationException(strCriticalMessage)
                    End Select
                Else
                    Dim strCriticalMessage As String = "Cannot detect control type"
                    Throw New ApplicationException(strCriticalMessage)
                End If

            Catch ex As Exception
                Throw New Exception(ex.Message)
            Finally

                'If control exists key, then close
                If Not regKey Is Nothing Then
                    ' Closes the opened subkey. When OpenSubKey returned Nothing, regKey was
                    ' overwritten with Nothing, so nothing is closed.
                    regKey.Close()
                End If
            End Try
        End Sub
    End Class
End Namespace
