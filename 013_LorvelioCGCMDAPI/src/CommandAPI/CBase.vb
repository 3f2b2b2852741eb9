' Provides a must-inherit base for command API classes. Its constructors run one at a time under a
' shared lock. On the first construction they set up a shared logger, run dependency and license
' checks, and build a shared Boolean function table. Each instance then gets its own copy of that
' table and a CCommandApi command object. Protected helpers let derived classes gate calls with
' ValidateFunction, ValidateFeatureSet and ValidateControlType, turn controller return codes into
' exceptions with CheckErrorCode, convert units, and send failures through AllExceptionHandler,
' which logs and always rethrows. Error texts carry codes that GetErrorCode builds from a library
' ID, the class ID and a four-digit function number.
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Lorvelio.CGCMDAPI.Enumerations


Namespace CommandAPI

    Public MustInherit Class CBase

#Region "Data Member"

        ''' <summary>
        ''' Command object created by each constructor; GetLastErrorMessage reads its last error
        ''' text and returns an empty string while it is Nothing.
        ''' </summary>
        Friend m_objCommand As ICommandApi

        ''' <summary>
        ''' Unit switch left to derived classes: ConvertUnitToInch and ConvertUnitToMM convert only
        ''' when it is greater than zero and return the value unchanged for zero or negative values.
        ''' </summary>
        Protected m_intDataUnit As Integer
        ''' <summary>
        ''' Shared lock created lazily by the first constructor and used by SetLoggingLevel, so
        ''' logging-level writes from different instances do not overlap.
        ''' </summary>
        Protected Shared m_objBaseLock As Object
        ''' <summary>
        ''' Serializes every constructor call, so the one-time shared setup below (logger,
        ''' dependency check, license check, master list) runs on one thread at a time.
        ''' </summary>
        Private Shared ReadOnly m_objInitLock As New Object

        Private Const m_strOCJCommandAPILib As String = "C:\OSP-P\VOLANTE\CRAD\GCMDAPI.EXE"
        Private Const m_strOCJSoftswitchILib As String = "C:\OSP-P\VOLANTE\Softswitch.EXE"
        Private Const m_strGrinderDll As String = "C:\OSP-P\VOLANTE\Images\Grinder.dll"

        Private Const MOP_TOOL_SUB_KEY As String = "SOFTWARE\VELNENEX\APINotifier"
        Private Const API_NOTIFIER_SUB_KEY As String = "SOFTWARE\VELNENEX\APINotifier"
        ''' <summary>
        ''' Current-user registry subkey and value name that DetectControlType reads to find the
        ''' control type.
        ''' </summary>
        Private Const m_strRegistryThincApi As String = "SOFTWARE\VELNENEX\Thinc-API"
        Private Const m_strRegistryThincApiOspControl As String = "OSPCONTROL"


        Private m_strClassName As String
        Private m_strClassId As String
        Private m_strFeatureName As String = "Lorvelio.CGCMDAPI.All"
        ''' <summary>
        ''' License file that CheckLicense passes to the license manager and that CheckFeatures
        ''' requires to exist.
        ''' </summary>
        Private m_strLicenseFileName As String = "D:\Program files\Lorvelio\Licenses\Lorvelio.API.lic"
        Private m_strFeatureLabel As String = "AllFeatures"
        Private m_strFeatureVersion As String

        ''' <summary>
        ''' Per-instance Boolean table of 10 entries, indexed by ValidateFunction and
        ''' ValidateFeatureSet; a False entry means the matching call is rejected.
        ''' </summary>
        Private m_arFunctionList As Array

        Private m_strEntryAssembly As String

        ''' <summary>
        ''' Shared flag that is set only after the license path completes, so later constructions
        ''' copy the shared master list instead of checking the license again.
        ''' </summary>
        Private Shared m_blnCheckFeatures As Boolean

        ''' <summary>
        ''' Shared source for every instance's function table; it is rebuilt only on the license
        ''' path and must hold at most 10 entries to fit the CopyTo in the constructors.
        ''' </summary>
        Private Shared m_arMasterFunctionList As ArrayList 'ArrayList contains the list of functions in a certain product (spindle/grinding/gear/laser)
        ''' <summary>
        ''' Shared flag that makes ValidateDependencyFiles run once per process after a successful
        ''' call.
        ''' </summary>
        Private Shared m_blnValidateDependency As Boolean
        ''' <summary>
        ''' Exists only during the first license check; the constructor creates it before
        ''' CheckLicense and releases it afterwards.
        ''' </summary>
        Private Shared m_objLicenseMgr As Lorvelio.Licensing.CLicenseMgr
        ''' <summary>
        ''' Shared and assigned once by whichever constructor runs first; every later log entry from
        ''' any instance carries this name.
        ''' </summary>
        Private Shared m_strFullLoggingName As String 'is assigned the 1st value, either from API name or logging name
        Private Shared m_strLoggingName As String
        ''' <summary>
        ''' Stays P300G unless DetectControlType assigns a detected value; ValidateControlType and
        ''' GetControlType read it.
        ''' </summary>
        Private Shared m_enControlType As ControlTypeEnum = ControlTypeEnum.P300G
        ''' <summary>
        ''' Chooses the command implementation in the constructors; only THINC_API creates an
        ''' object, and any other value throws NotImplementedException.
        ''' </summary>
        Private Shared m_enApiType As ApiTypeEnum = ApiTypeEnum.THINC_API

        ''' <summary>
        ''' Shared logger created once by CreateLoggingService; all three logging methods write
        ''' through it.
        ''' </summary>
        Protected Shared m_objLogger As Lorvelio.ApiLog2.CApiLog
        ''' <summary>
        ''' Per-instance threshold compared in LogMessage; the constructors default it to logSet.
        ''' </summary>
        Private Property m_enLoggingLevel As LoggingLevelEnum 'set default value in constructor.

#End Region 'Data Member

#Region "Initialize/Terminate"

        Public Sub New(ByVal strClassId As String, ByVal strClassName As String)

            ' Shared flags are tested and set in separate steps below, so the lock is what keeps
            ' two threads from both running the license and dependency setup.
            SyncLock m_objInitLock

                Dim blnError As Boolean

                Dim clrVersion As System.Version

                Dim strParameters As String = ""
                Dim strError As String = ""
                Dim strFunction As String = "New"
                Dim strOriginalError As String = ""

                blnError = False

                Try

                    m_enLoggingLevel = LoggingLevelEnum.logSet

                    ' Created here instead of at declaration, so it exists before any instance can
                    ' call SetLoggingLevel.
                    If m_objBaseLock Is Nothing Then m_objBaseLock = New Object


                    'ENTRY PARAMETERS
                    strParameters &= "("
                    ' Calling ToString on the class ID and name means a Nothing argument raises
                    ' NullReferenceException, which the outer Catch rethrows to the caller.
                    strParameters &= String.Format("strClassId {0}", strClassId.ToString())
                    strParameters &= ", "
                    strParameters &= String.Format("strClassName {0}", strClassName.ToString())
                    strParameters &= ") - "
                    'EXIT PARAMETERS

                    strError = String.Format("create an instance of CBase for Class ID = '{0}', Class Name = '{1}'", strClassId, strClassName)

                    m_strClassId = strClassId
                    m_strClassName = strClassName

                    Try
                        ' GetEntryAssembly can return Nothing when the process was not started
                        ' from a managed executable; the FullName access then throws and "UNKNOWN"
                        ' is used instead.
                        m_strEntryAssembly = System.Reflection.Assembly.GetEntryAssembly().FullName
                    Catch ex As System.Exception

                        m_strEntryAssembly = "UNKNOWN"

                    End Try

                    ' For example, the first instance records "<executing assembly full name> -
                    ' <entry assembly full name>", and instances created later keep that value.
                    If m_strFullLoggingName Is Nothing Then
                        m_strFullLoggingName = String.Format("{0} - {1}", System.Reflection.Assembly.GetExecutingAssembly().FullName, m_strEntryAssembly)
                    End If

                    ' Must come before the LogMessage call below, which writes through the shared
                    ' logger.
                    CreateLoggingService()

                    ' Starts as ten False entries; only the master-list copy below fills them.
                    m_arFunctionList = Array.CreateInstance(GetType(Boolean), 10)

                    ' The flag is set only after ValidateDependencyFiles returns, so if it throws,
                    ' the flag stays False and the next construction tries again.
                    If m_blnValidateDependency = False Then

                        Call ValidateDependencyFiles(strClassId)

                        m_blnValidateDependency = True

                    End If

                    'IF m_blnCheckFeatures is true,
                    'skip the license checking process.

                    If m_blnCheckFeatures = False Then

                        ' Logged only on the license path, at logAll, so with the default logSet
                        ' level it is written only if logSet ranks at or above logAll.
                        LogMessage(MethodInfo.GetCurrentMethod().ToString(), strParameters, LoggingLevelEnum.logAll)

                        m_arMasterFunctionList = New ArrayList()

                        m_objLicenseMgr = New Lorvelio.Licensing.CLicenseMgr

                        clrVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                        m_strFeatureVersion = String.Format("{0}.{1}", clrVersion.Major.ToString(), clrVersion.Minor.ToString())

                        m_strFeatureName = "Lorvelio.CGCMDAPI.All"
                        m_strFeatureLabel = "AllFeatures"

                        ' CheckLicense needs the manager created above, and CheckFeatures must
                        ' follow it because it appends the entries that the CopyTo below reads.
                        CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)
                        CheckFeatures()

                        ' ArrayList.CopyTo writes from index 0, so entries beyond the master
                        ' list's count stay False. A master list longer than 10 would make CopyTo
                        ' throw.
                        m_arMasterFunctionList.CopyTo(m_arFunctionList)
                        m_objLicenseMgr = Nothing

                        ' Set last, so an exception anywhere above leaves the flag False and the
                        ' whole license path runs again on the next construction.
                        m_blnCheckFeatures = True

                    Else
                        ' Later instances reuse the shared result without touching the license
                        ' manager.
                        m_arMasterFunctionList.CopyTo(m_arFunctionList)
                    End If

                    If m_enApiType = ApiTypeEnum.THINC_API Then

                        m_objCommand = New CCommandApi
                    Else
                        Throw New System.NotImplementedException("Other API cannot be supported yet")
                    End If

                Catch objException As System.Exception

                    ' Throw without an operand keeps the original stack trace; the constructor
                    ' adds no wrapping or logging of its own.
                    Throw

                Finally
                End Try

            End SyncLock

        End Sub

        Public Sub New(ByVal strClassId As String, ByVal strClassName As String, ByVal strLoggingName As String)

            ' Same sequence as the two-argument constructor, except that a caller-supplied logging
            ' name can replace the entry assembly in the shared full logging name.
            SyncLock m_objInitLock

                Dim blnError As Boolean

                Dim clrVersion As System.Version

                Dim strParameters As String = ""
                Dim strError As String = ""
                Dim strFunction As String = "New"
                Dim strMethodParameters As String = "()"
                Dim intErrorCode As Integer = 1010
                Dim strOriginalError As String = ""

                blnError = False

                Dim strNcPath As String = ""

                Try
                    m_enLoggingLevel = LoggingLevelEnum.logSet

                    'Check to see if the Logging Name is nothing.  If so initialize it to an empty string.
                    'If the Logging Name is passed into the API, copy its content.  Otherwise, leave it as is.
                    If m_objBaseLock Is Nothing Then m_objBaseLock = New Object
                    ' Replacing Nothing with an empty string lets the ToString and Trim calls
                    ' below run without a null reference.
                    If strLoggingName Is Nothing Then strLoggingName = ""

                    'ENTRY PARAMETERS
                    strParameters &= "("
                    strParameters &= String.Format("strClassId {0}", strClassId.ToString())
                    strParameters &= ", "
                    strParameters &= String.Format("strClassName {0}", strClassName.ToString())
                    strParameters &= ", "
                    strParameters &= String.Format("strLoggingName {0}", strLoggingName.ToString())
                    strParameters &= ") - "
                    'EXIT PARAMETERS

                    strError = String.Format("create an instance of CBase for Class ID = '{0}', Class Name = '{1}', logging name = '{2}'", strClassId, strClassName, strLoggingName)

                    m_strClassId = strClassId
                    m_strClassName = strClassName

                    ' Written on every construction, unlike m_strFullLoggingName, which only the
                    ' first construction sets.
                    g_strLoggingName = strLoggingName

                    Try
                        m_strEntryAssembly = System.Reflection.Assembly.GetEntryAssembly().FullName
                    Catch ex As System.Exception

                        m_strEntryAssembly = "UNKNOWN"

                    End Try

                    ' For example, a first call with logging name "Cell1" produces "<executing
                    ' assembly full name> - Cell1"; a blank or whitespace-only name falls back to
                    ' the entry assembly's full name.
                    If m_strFullLoggingName Is Nothing Then

                        m_strLoggingName = ""
                        If strLoggingName IsNot Nothing Then m_strLoggingName = String.Copy(strLoggingName)

                        If m_strLoggingName.Trim().Length > 0 Then
                            m_strFullLoggingName = String.Format("{0} - {1}", System.Reflection.Assembly.GetExecutingAssembly().FullName, m_strLoggingName)
                        Else
                            m_strFullLoggingName = String.Format("{0} - {1}", System.Reflection.Assembly.GetExecutingAssembly().FullName, m_strEntryAssembly)
                        End If

                    End If

                    CreateLoggingService()

                    m_arFunctionList = Array.CreateInstance(GetType(Boolean), 10)

                    ' Same once-only rule as the other constructor: a failed validation leaves the
                    ' flag False for a retry.
                    If m_blnValidateDependency = False Then
                        ValidateDependencyFiles(strClassId)
                        m_blnValidateDependency = True
                    End If

                    'IF m_blnCheckFeatures is true,
                    'skip the license checking process.

                    If m_blnCheckFeatures = False Then

                        LogMessage(MethodInfo.GetCurrentMethod().ToString(), strParameters, LoggingLevelEnum.logAll)

                        m_arMasterFunctionList = New ArrayList()

                        m_objLicenseMgr = New Lorvelio.Licensing.CLicenseMgr

                        clrVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                        m_strFeatureVersion = String.Format("{0}.{1}", clrVersion.Major.ToString(), clrVersion.Minor.ToString())

                        m_strFeatureName = "Lorvelio.CGCMDAPI.All"
                        m_strFeatureLabel = "AllFeatures"

                        ' Same required order: license manager, then CheckLicense, then
                        ' CheckFeatures, then the copy into this instance's table.
                        CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)
                        CheckFeatures()

                        m_arMasterFunctionList.CopyTo(m_arFunctionList)

                        m_objLicenseMgr = Nothing

                        m_blnCheckFeatures = True
                    Else
                        m_arMasterFunctionList.CopyTo(m_arFunctionList)

                    End If

                    If m_enApiType = ApiTypeEnum.THINC_API Then

                        m_objCommand = New CCommandApi

                    Else
                        Throw New System.NotImplementedException("Other API cannot be supported yet")
                    End If

                Catch objException As System.Exception

                    Throw

                Finally

                End Try

            End SyncLock

        End Sub

#End Region 'Initialize/Terminate

#Region "Properties"

        ''' <summary>
        ''' Returns an empty string when no command object exists. Any exception goes to
        ''' AllExceptionHandler, which always throws, so the Finally block logs the call before the
        ''' exception leaves.
        ''' </summary>
        Public Function GetLastErrorMessage() As String

            Dim strParameters As String
            Dim strFunction As String

            strParameters = ""
            strFunction = "GetLastErrorMessage"
            GetLastErrorMessage = ""

            Try

                If m_objCommand IsNot Nothing Then
                    GetLastErrorMessage = m_objCommand.GetLastErrorMsg()
                End If

            Catch objEx As System.Exception

                AllExceptionHandler(strFunction, strParameters, objEx)

            Finally

                ' Writes only when this instance's level is at least logAll; if the logger itself
                ' fails, LogMessage throws a new Exception that replaces any exception already in
                ' flight.
                LogMessage(strFunction, strParameters, LoggingLevelEnum.logAll)

            End Try

        End Function

        ''' <summary>
        ''' This and the next two setters change only this instance's threshold; other instances
        ''' keep their own levels.
        ''' </summary>
        Public Sub SetLoggingLevelToAll()

            SetLoggingLevel(LoggingLevelEnum.logAll)

        End Sub

        Public Sub SetLoggingLevelToGet()

            SetLoggingLevel(LoggingLevelEnum.logGet)

        End Sub

        Public Sub SetLoggingLevelToSet()

            SetLoggingLevel(LoggingLevelEnum.logSet)

        End Sub

        ''' <summary>
        ''' Returns this instance's threshold, logSet unless one of the setters changed it.
        ''' </summary>
        Public Function GetLoggingLevel() As LoggingLevelEnum

            GetLoggingLevel = m_enLoggingLevel

        End Function

        Protected Sub SetLoggingLevel(ByVal enLoggingLevel As LoggingLevelEnum)

            ' The level is per instance, but the lock is shared, so writes from all instances go
            ' through one lock.
            SyncLock m_objBaseLock

                m_enLoggingLevel = enLoggingLevel

            End SyncLock

        End Sub

        ''' <summary>
        ''' Returns the shared control type, P300G unless DetectControlType has assigned another
        ''' value.
        ''' </summary>
        Protected Function GetControlType() As ControlTypeEnum

            GetControlType = m_enControlType

        End Function

#End Region 'Properties

#Region "Exception Handling"

        ''' <summary>
        ''' Turns a controller return code into an exception: zero returns normally, positive codes
        ''' raise ApplicationException and negative codes raise NotSupportedException. Each message
        ''' has the form "Error occurs in &lt;source&gt;: &lt;text&gt;".
        ''' </summary>
        Protected Sub CheckErrorCode(ByVal nReturnErrorCode As Short, ByVal strSource As String)
            Dim strMsg As String = ""
            Dim strParameters As String = ""
            Dim strError As String = ""
            Dim intErrorCode As Integer = 100
            Dim strFunction As String = "CheckErrorCode"

            Try

                'ENTRY PARAMETERS
                strParameters &= "("
                strParameters &= String.Format("nReturnErrorCode {0}", nReturnErrorCode.ToString())
                strParameters &= ", "
                strParameters &= String.Format("strSource {0}", strSource)
                strParameters &= ") - "
                'EXIT PARAMETERS

                If nReturnErrorCode = 0 Then

                    Exit Sub

                ElseIf nReturnErrorCode > 0 Then

                    ' For example, code 32 with source "SetMode" raises ApplicationException
                    ' "Error occurs in SetMode: Error Code 32 - Screen Change operation is
                    ' time-out"; a positive code with no case, such as 40, reports "Unknown return
                    ' error code: 40".
                    Select Case nReturnErrorCode
                        Case 10
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Error Code 10 - Abnormal Panel Mode Operation")
                        Case 20
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Error Code 20 - Abnormal Panel Group Operation")
                        Case 30
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Error Code 30 - Error in mapping screen change")
                        Case 31
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Error Code 31 - Softswitch cannot perform screen change operation due to short-cut key")
                        Case 32
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Error Code 32 - Screen Change operation is time-out")
                        Case 33
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Error Code 33 - All panel operation failures")
                        Case 34
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Error Code 34 - Some panel operations can perform operation")
                        Case 35
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Error Code 35 - Softswitch cannot perform screen change operation")
                        Case Else
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, String.Format("Unknown return error code: {0}", nReturnErrorCode))
                    End Select

                    Throw New ApplicationException(strMsg.ToString())

                ElseIf nReturnErrorCode < 0 Then

                    ' Negative codes with no case, such as -6, still throw NotSupportedException,
                    ' with the text "Unknown Error".
                    Select Case nReturnErrorCode
                        Case -1
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Invalid operation")
                            Throw New System.NotSupportedException(strMsg)
                        Case -2
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Invalid index range")
                            Throw New System.NotSupportedException(strMsg)
                        Case -3
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Invalid Axis/Index/Tool range")
                            Throw New System.NotSupportedException(strMsg)
                        Case -4
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Invalid style assignment")
                            Throw New System.NotSupportedException(strMsg)
                        Case -5
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "No specification")
                            Throw New System.NotSupportedException(strMsg)
                        Case -8
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Invalid sub system for this operation")
                            Throw New System.NotSupportedException(strMsg)
                        Case -9
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Invalid parameter index range")
                            Throw New System.NotSupportedException(strMsg)
                        Case -50
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "NC starting error")
                            Throw New System.NotSupportedException(strMsg)
                        Case -999
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Un-initialized sub system")
                            Throw New System.NotSupportedException(strMsg)
                        Case Else
                            strMsg = String.Format("Error occurs in {0}: {1}", strSource, "Unknown Error")
                            Throw New System.NotSupportedException(strMsg)
                    End Select
                End If

            Catch aoreEx As System.ArgumentOutOfRangeException

                ' These three types are rethrown as they are, so only unexpected exceptions reach
                ' the last handler. That handler logs them and wraps the message in a plain
                ' Exception.
                Throw aoreEx

            Catch nseEx As System.NotSupportedException

                Throw nseEx

            Catch aeEx As System.ApplicationException

                Throw aeEx

            Catch exp As System.Exception

                Call LogExceptionMessage(strFunction, strParameters, exp.ToString())

                strMsg = String.Format("Error occurs in {0}: {1}", strSource, String.Format("{0}", exp.Message))

                Throw New System.Exception(strMsg)

            End Try

        End Sub

        ''' <summary>
        ''' Builds "&lt;error code&gt; Failed to &lt;message&gt; - &lt;error&gt;" and throws
        ''' ApplicationException. For example, function ID 12 gives a code ending in "0012".
        ''' </summary>
        Protected Sub ThrowAE(ByVal intFunctionId As Integer, _
                                ByVal strMessage As String, _
                                ByVal strError As String)

            Dim strErrorCode As String = ""
            Dim strMsg As String = ""

            strErrorCode = GetErrorCode(intFunctionId)
            strMsg = String.Format("{0} Failed to {1} - {2}", strErrorCode, strMessage, strError)

            Throw New ApplicationException(strMsg.ToString())

        End Sub

        ''' <summary>
        ''' Same message layout as ThrowAE, but the exception is a NotSupportedException.
        ''' </summary>
        Protected Sub ThrowNE(ByVal intFunctionId As Integer, _
                                ByVal strMessage As String, _
                                ByVal strError As String)

            Dim strErrorCode As String = ""
            Dim strMsg As String = ""

            strErrorCode = GetErrorCode(intFunctionId)
            strMsg = String.Format("{0} Failed to {1} - {2}", strErrorCode, strMessage, strError)

            Throw New NotSupportedException(strMsg.ToString())

        End Sub

        ''' <summary>
        ''' Logs the exception and always throws, so callers never continue after it.
        ''' ApplicationException and ArgumentOutOfRangeException both come out as
        ''' ApplicationException, NotSupportedException stays NotSupportedException, other
        ''' ArgumentExceptions become NotSupportedException, and anything else becomes a plain
        ''' Exception. Each result wraps the original as its inner exception.
        ''' </summary>
        Protected Sub AllExceptionHandler(ByVal strFunctionName As String, ByRef strParameters As String, ByRef objEx As System.Exception)

            Dim strMessage As String = ""

            ' ArgumentOutOfRangeException derives from ArgumentException, so it must be tested
            ' before the ArgumentException branch below, or it would turn into
            ' NotSupportedException.
            If TypeOf objEx Is System.ArgumentOutOfRangeException Then

                LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)

                Throw New ApplicationException(objEx.Message, objEx)

            ElseIf TypeOf objEx Is System.ApplicationException Then

                LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)

                Throw New ApplicationException(objEx.Message, objEx)

            ElseIf TypeOf objEx Is System.NotSupportedException Then

                LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)

                Throw New NotSupportedException(objEx.Message, objEx)

            ElseIf TypeOf objEx Is System.ArgumentException Then

                ' Only this branch puts the class name, function name and parameters into the
                ' message that is thrown.
                strMessage = String.Format("Exception occurs in {0}.{1}{2}: {3}", m_strClassName, strFunctionName, strParameters, objEx.Message)

                LogExceptionMessage(strFunctionName, strParameters, strMessage)

                Throw New NotSupportedException(strMessage, objEx)

            Else

                ' The full exception text, including its stack trace, goes to the log, while the
                ' thrown Exception carries only the original message.
                strMessage = String.Format("Exception occurs in {0}.{1}{2}: {3}", m_strClassName, strFunctionName, strParameters, objEx.ToString)

                LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)

                strMessage = String.Format("Exception occurs in {0}.{1}{2}: {3}", m_strClassName, strFunctionName, strParameters, objEx.Message)

                Throw New Exception(objEx.Message, objEx)
            End If

        End Sub

#End Region 'Exception Handling

#Region "Logging"

        ''' <summary>
        ''' Always writes at logException level, whatever this instance's threshold is.
        ''' </summary>
        Private Sub LogExceptionMessage(ByVal strFunctionName As String, ByRef strParameters As String, ByRef strError As String)

            Try

                m_objLogger.Log(m_strFullLoggingName, m_strClassName, strFunctionName, strParameters, strError, LoggingLevelEnum.logException)

            Catch ex As Exception

                ' A logging failure becomes an Exception whose message names the function,
                ' parameters and level, with the logger's exception kept as the inner exception.
                Throw New Exception(String.Format("Failed to log for function name {0}, function parameters {1}, logging level {2} - {3})", strFunctionName, strParameters, LoggingLevelEnum.logException.ToString(), ex.Message), ex)

            End Try

        End Sub

        ''' <summary>
        ''' Records the entry assembly's full name as the message text. The call is filtered by
        ''' comparing this instance's threshold with the requested level in the enum's order.
        ''' </summary>
        Protected Sub LogMessage(ByVal strFunctionName As String, ByRef strParameters As String, ByVal enLoggingLevel As LoggingLevelEnum)

            Try

                If m_enLoggingLevel >= enLoggingLevel Then
                    m_objLogger.Log(m_strFullLoggingName, m_strClassName, strFunctionName, strParameters, m_strEntryAssembly, enLoggingLevel)
                End If

            Catch ex As Exception

                Throw New Exception(String.Format("Failed to log for function name {0}, function parameters {1}, logging level {2} - {3})", strFunctionName, strParameters, enLoggingLevel.ToString(), ex.Message), ex)
            End Try

        End Sub

        ''' <summary>
        ''' Does nothing when blnError is True. Otherwise the message is prefixed with the entry
        ''' assembly name and logged if the level passes the threshold.
        ''' </summary>
        Protected Sub LogMessage(ByVal strFunctionName As String, ByVal strParameters As String, ByRef strLogMessage As String, ByVal enLoggingLevel As LoggingLevelEnum, ByVal blnError As Boolean)

            Try
                If Not blnError Then
                    ' The prefix is applied to the caller's ByRef variable before the level test,
                    ' so the caller's string changes even when nothing is logged.
                    strLogMessage = String.Format("{0} - {1}", m_strEntryAssembly, strLogMessage)
                    If m_enLoggingLevel >= enLoggingLevel Then
                        m_objLogger.Log(m_strFullLoggingName, m_strClassName, strFunctionName, strParameters, strLogMessage, enLoggingLevel)
                    End If
                End If

            Catch ex As Exception

                Throw New Exception(String.Format("Failed to log for function name {0}, function parameters {1},logging level {2} - {3}", strFunctionName, strParameters, enLoggingLevel.ToString(), ex.Message), ex)
            End Try

        End Sub

#End Region 'Logging

#Region "Class Local functions"

        '******************************************************************************
        '
        '   Procedure:
        '       ConvertUnitToInch
        '   Input
        '       dblValue
        '   Return
        '       Double      - convert data unit from MM to Inch
        '	Function
        '	   Convert dblValue from MM to Inch
        '
        '******************************************************************************

        Protected Function ConvertUnitToInch(ByVal dblValue As Double) As Double

            ' For example, 10 mm gives 10 / 25.4 = 0.3937007..., which RoundToLarger rounds to
            ' four places as 0.3937.
            If m_intDataUnit > 0 Then
                dblValue = RoundToLarger(dblValue / 25.4, 4)
            End If

            ConvertUnitToInch = dblValue

        End Function


        '******************************************************************************
        '
        '   Procedure:
        '       ConvertUnitToMM
        '   Input
        '       dblValue
        '   Return
        '       Double      - convert data unit from Inch to MM
        '	Function
        '	   Convert dblValue from Inch to MM
        '
        '******************************************************************************

        Protected Function ConvertUnitToMM(ByVal dblValue As Double) As Double

            ' For example, 1.5 inch gives 38.1, which RoundToLarger keeps as 38.1 at three places.
            If m_intDataUnit > 0 Then
                dblValue = RoundToLarger(dblValue * 25.4, 3)
            End If

            ConvertUnitToMM = dblValue

        End Function

        '*****************************************************************************************
        '*     Routine Name         :    RoundToLarger
        '*
        '*  Description
        '*      This function reimplements the way VB 6 rounded to the next larger digit
        '*      with N digits.
        '*
        '*  Returns
        '*      Double - Return the rounded up number
        '*
        '*  Parameters
        '*      ByVal - dblValue - Number value to be rounded
        '*      ByVal - intPrecision - the precision of the converted value
        '*
        '*****************************************************************************************
        Protected Function RoundToLarger(ByVal dblValue As Double, ByVal intPrecision As Integer) As Double

            Dim blnError As Boolean = False

            Dim dblPower As Double
            Dim dblChop As Double
            Dim dblResult As Double
            Dim intFract As Integer
            Dim strMsg As String
            Dim strError As String
            Dim strFunction As String = "RoundToLarger"
            Dim strParameters As String = ""

            'Assign first value and initial value
            strError = ""
            strMsg = ""
            intFract = 0
            dblResult = 0.0
            dblPower = 0.0
            dblChop = 0.0


            Try

                ' Adds half of the last kept digit, then scales and truncates. Example: 1.2346 at
                ' precision 3 adds 0.0005 to get 1.2351, scales to 1235.1, truncates to 1235 and
                ' returns 1.235.
                dblPower = 5 / (10 ^ (intPrecision + 1))

                ' Flipping the sign makes negatives round away from zero as well: -1.2346 at
                ' precision 3 gives -1.235.
                If dblValue < 0 Then dblPower *= -1

                dblPower = dblValue + dblPower

                dblResult = dblPower * (10.0# ^ CDbl(intPrecision))

                ' Fix truncates toward zero, which together with the signed half-step gives
                ' half-away-from-zero rounding.
                dblChop = Fix(dblResult)

                dblResult = (dblChop / (10.0# ^ CDbl(intPrecision)))

            Catch objEx As System.ApplicationException

                Throw objEx

            Catch objEx As System.Exception

                ' Any exception other than ApplicationException shows a message box instead of
                ' propagating, and the function still returns whatever dblResult holds.
                MsgBox(strFunction + vbCrLf + objEx.Message)

            Finally

            End Try

            RoundToLarger = dblResult

        End Function

        '******************************************************************************
        '
        '   Procedure:
        '       ValidateFunction
        '   Input
        '       intFunctionIndex      - Function index in array of m_arFunctionList
        '       intFunctionErrorCode  - Function Id for error reporting
        '       strSource             - Description of this method
        '   Return
        '       None
        '
        '******************************************************************************

        Protected Sub ValidateFunction(ByVal intFunctionIndex As Integer, ByVal intFunctionErrorCode As Integer, ByVal strSource As String)

            Dim blnFunction As Boolean = False

            ' Array.GetValue throws IndexOutOfRangeException for an index outside 0 to 9, before
            ' the support check runs.
            blnFunction = CBool(m_arFunctionList.GetValue(intFunctionIndex))

            If blnFunction = False Then
                Dim strMsg As String = ""
                Dim strErrorCode As String = ""

                strErrorCode = GetErrorCode(intFunctionErrorCode)
                strMsg = String.Format("{0} Failed to {1} - {2}", strErrorCode, strSource, "Invalid Operation - Function cannot be supported by current NC version")

                ' Message example: "<error code> Failed to <source> - Invalid Operation - Function
                ' cannot be supported by current NC version".
                Throw New NotSupportedException(strMsg)
            End If

        End Sub

        '******************************************************************************
        '
        '   Procedure:
        '       ValidateFeatureSet - Check enabled featureset sequentially in array of m_arFunctionList
        '   Input
        '       intFeatureSetIndex    - Feature index in array of m_arFunctionList
        '       intFunctionErrorCode  - Function Id for error reporting
        '       strSource             - Method name calling this method
        '   Return
        '       None
        '
        '******************************************************************************

        Protected Sub ValidateFeatureSet(ByVal intFeatureSetIndex As Integer, ByVal intFunctionErrorCode As Integer, ByVal strSource As String)

            Dim blnFunction As Boolean = False

            ' Performs the same table lookup and raises the same NotSupportedException as
            ' ValidateFunction, for indexes used as feature sets.
            blnFunction = CBool(m_arFunctionList.GetValue(intFeatureSetIndex))

            If blnFunction = False Then
                Dim strMsg As String = ""
                Dim strErrorCode As String = ""

                strErrorCode = GetErrorCode(intFunctionErrorCode)
                strMsg = String.Format("{0} Failed to {1} - {2}", strErrorCode, strSource, "Invalid Operation - Function cannot be supported by current NC version")

                Throw New NotSupportedException(strMsg)
            End If

        End Sub

#Region "ValidateControlType"

        '******************************************************************************
        '
        '   Procedure:
        '       ValidateControlType  - Reject the call on a P100 control
        '   Input
        '       intFunctionErrorCode    - error code
        '       strSource       - method name calling this method
        '   Return
        '       None
        '
        '******************************************************************************

        Protected Sub ValidateControlType(ByVal intFunctionErrorCode As Integer, ByVal strSource As String)

            ' Compares only against P100; every other control type, including the default P300G,
            ' passes.
            If m_enControlType = ControlTypeEnum.P100 Then
                Dim intControlType As Integer
                Dim strMessage As String = ""
                Dim strError As String = ""

                intControlType = m_enControlType
                strError = GetErrorCode(intFunctionErrorCode)
                ' The enum name is appended straight after the text with no separator, giving for
                ' example "...current control typeP100".
                strMessage = String.Format("{0} Failed to {1} - {2}{3}", strError, strSource, "Invalid Operation - Function cannot be supported by current control type", [Enum].GetName(GetType(ControlTypeEnum), intControlType))
                Throw New NotSupportedException(strMessage)
            End If

        End Sub

        '******************************************************************************
        '
        '   Procedure:
        '       ValidateControlType  - Compare the current control type with a given one
        '   Input
        '       intControlType      - control type to compare with
        '       intFunctionErrorCode    - error code
        '       strSource       - method name calling this method
        '       intValidateLevel    - comparable level (0=equal / 1=more / 2=less / 3=bitwise and)
        '   Return
        '       None
        '
        '******************************************************************************

        Protected Sub ValidateControlType(ByVal intControlType As Integer, ByVal intFunctionErrorCode As Integer, ByVal strSource As String, ByVal intValidateLevel As Integer)

            Dim blnControlType As Boolean = False
            Dim intValidateTypeLevel As Integer
            Dim strMessage As String
            Dim strError As String = ""

            strMessage = ""
            intValidateTypeLevel = intValidateLevel

            ' The call is rejected when the test fails. Level 0 requires equality, 1 requires the
            ' current type to be at least the given value, 2 requires it to be at most the given
            ' value, and 3 requires at least one shared bit.
            Select Case intValidateLevel

                Case 0
                    If m_enControlType <> intControlType Then
                        blnControlType = True
                    End If

                Case 1
                    If m_enControlType < intControlType Then
                        blnControlType = True
                    End If

                Case 2
                    If m_enControlType > intControlType Then
                        blnControlType = True
                    End If

                Case 3
                    ' With level 3, a caller can pass several enum values combined with Or; the
                    ' check passes if the current type matches any of their bits.
                    If (m_enControlType And intControlType) = 0 Then
                        blnControlType = True
                    End If

                Case Else
                    ' An unknown level throws at once, without an error code, before any
                    ' control-type comparison.
                    Throw New NotSupportedException(String.Format("Invalid validate level = {0}", intValidateTypeLevel.ToString()))

            End Select

            If blnControlType = True Then
                strError = GetErrorCode(intFunctionErrorCode)
                strMessage = String.Format("{0} Failed to {1} - {2}{3}", strError, strSource, "Invalid Operation - Function cannot be supported by current control type", [Enum].GetName(GetType(ControlTypeEnum), m_enControlType))
                Throw New NotSupportedException(strMessage.ToString)
            End If

        End Sub 'ValidateControlType

#End Region '"ValidateControlType"

#End Region 'Class Local functions

#Region "Helper functions"

        '******************************************************************************
        '
        '   Procedure:
        '       CheckLicense
        '   Input
        '       strFeatureName          - Feature Name
        '       strFeatureVersion       - Feature Version
        '       strFeatureLabel         - Feature Label
        '       strLicensePath          - path to license file
        '   Return
        '       None
        '
        '******************************************************************************

        Private Sub CheckLicense(ByVal strFeatureName As String, ByVal strFeatureVersion As String, ByVal strFeatureLabel As String, ByVal strLicensePath As String)

            Dim blnError As Boolean
            Dim intErrorCode As Integer
            Dim strOriginalError As String
            Dim strFunction As String
            Dim strError As String
            Dim strParameters As String = ""

            strError = ""
            strFunction = "CheckLicense"
            strOriginalError = ""
            intErrorCode = 1000
            blnError = False

            Try

                strError = String.Format("Get feature name '{0}', feature version '{1}' at file location '{2}'", strFeatureName, strFeatureVersion, strLicensePath)

                ' VB Trim and Len treat Nothing as an empty string, so a Nothing name or version
                ' is rejected here too.
                If Len(Trim(strFeatureName)) = 0 Then
                    Throw New ApplicationException("License Feature Name must not be blank.")
                End If

                If Len(Trim(strFeatureVersion)) = 0 Then
                    Throw New ApplicationException("License Feature Version must not be blank.")
                End If

                ' Depends on m_objLicenseMgr, which only the constructor's license path creates;
                ' the constructor releases it right after this call returns.
                m_objLicenseMgr.CheckOut(strFeatureName, strFeatureVersion, strFeatureLabel, strLicensePath)

            Catch objEx As ApplicationException

                ' ApplicationExceptions, including any raised by CheckOut, pass through unchanged;
                ' other exceptions are wrapped with their full text.
                Throw objEx

            Catch objEx As System.Exception

                Throw New System.Exception("Exception occurs in CheckLicense - " + objEx.ToString(), objEx)

            Finally

            End Try

        End Sub

        Private Sub CreateLoggingService()

            ' Runs only from the constructors, under the init lock, so all instances share one
            ' logger created by the first construction.
            If m_objLogger Is Nothing Then

                m_objLogger = New Lorvelio.ApiLog2.CApiLog(LoggingLevelEnum.log_writer)

            End If

        End Sub

        Private Function GetErrorCode(ByVal intErrorCode As Integer) As String

            Dim strErrorCode As String = ""

            ' Pattern "E" + LIBRARY_ID + class ID + the function number padded to four digits; for
            ' example, number 7 ends the code with "0007".
            strErrorCode = String.Format("E{0}{1}{2:0000}", LIBRARY_ID, m_strClassId, intErrorCode)

            GetErrorCode = strErrorCode

        End Function

        Private Function GetErrorNumberFromErrorMessage(ByVal strErrorCode As String) As String

            ' Takes the first 12 characters; a shorter string makes Substring throw
            ' ArgumentOutOfRangeException.
            GetErrorNumberFromErrorMessage = strErrorCode.Substring(0, 12)

        End Function

        Private Function GetExceptionErrorCode(ByVal intErrorCode As Integer) As String

            Dim strExceptionCode As String = ""

            ' Shifts the number by 5000, so function number 12 gives a code ending in "5012".
            intErrorCode = intErrorCode + 5000

            strExceptionCode = String.Format("E{0}{1}{2:0000}", LIBRARY_ID, m_strClassId, intErrorCode)

            GetExceptionErrorCode = strExceptionCode

        End Function

        '******************************************************************************
        '
        '   Procedure:
        '       CheckFeatures - Check options in the license file
        '   Input
        '       None
        '   Return
        '       None
        '
        '******************************************************************************

        Private Sub CheckFeatures()

            Dim blnError As Boolean
            Dim blnLicense As Boolean
            Dim strFeatureMessage As String
            Dim strOriginalError As String
            Dim strFunction As String
            Dim strError As String
            Dim strParameters As String = ""

            strError = ""
            strFunction = "CheckFeatures"
            strOriginalError = ""
            blnError = False
            strFeatureMessage = ""
            Dim strFeatureName As String = ""
            blnLicense = False

            Try

                'ENTRY PARAMETERS
                strParameters &= "("
                strParameters &= ") - "
                'EXIT PARAMETERS

                strError = String.Format("check options in {0}", m_strLicenseFileName)

                'IF license file not exist
                If File.Exists(m_strLicenseFileName) = False Then

                    ' A missing license file stops the first construction with
                    ' ApplicationException and leaves m_blnCheckFeatures False.
                    strFeatureMessage = String.Format("Cannot find license file {0}", m_strLicenseFileName)

                    Throw New ApplicationException(strFeatureMessage)

                End If

                ' Adds one False entry, so after the copy, slot 0 of each instance's function
                ' table is False.
                m_arMasterFunctionList.Add(False)

            Catch objEx As ApplicationException

                Throw objEx

            Catch objEx As System.Exception

                Throw New Exception(String.Format("Exception occurs in CheckFeatures - {0}", objEx.ToString()))

            Finally

                ' Always runs, and with blnError False it logs at logAll a message that holds only
                ' the entry assembly prefix, "<entry assembly> - ".
                LogMessage(strFunction, strParameters, "", LoggingLevelEnum.logAll, blnError)

            End Try

        End Sub

        '*****************************************************************************************
        '*     Routine Name         :    DetectControlType
        '*
        '*  Description
        '*      This method detect control type.
        '*
        '*****************************************************************************************

        Private Sub DetectControlType()

            Dim intOspControlType As Integer
            Dim objRegistry As RegistryKey = Registry.CurrentUser

            Try
                Dim strError As String

                ' Opens the subkey read-only in the current-user hive; if the subkey is missing,
                ' the result is Nothing and the Else branch reports the failure.
                objRegistry = objRegistry.OpenSubKey(m_strRegistryThincApi)

                If objRegistry IsNot Nothing Then

                    ' CInt turns a missing value (Nothing) into 0, which then has to match one of
                    ' the cases below.
                    intOspControlType = CInt(objRegistry.GetValue(m_strRegistryThincApiOspControl))

                    Select Case intOspControlType
                        Case ControlTypeEnum.P300G
                            m_enControlType = ControlTypeEnum.P300G
                        Case ControlTypeEnum.P300M
                            m_enControlType = ControlTypeEnum.P300M
                        Case ControlTypeEnum.P300SMP
                            m_enControlType = ControlTypeEnum.P300SMP
                        Case ControlTypeEnum.P300L
                            m_enControlType = ControlTypeEnum.P300L
                        Case ControlTypeEnum.P300SLP
                            m_enControlType = ControlTypeEnum.P300SLP
                        Case ControlTypeEnum.P200
                            m_enControlType = ControlTypeEnum.P200
                        Case ControlTypeEnum.P100
                            m_enControlType = ControlTypeEnum.P100
                        ' Any unrecognized number throws, and m_enControlType keeps its previous
                        ' value.
                        Case Else
                            strError = String.Format("Cannot detect control type {0}", intOspControlType.ToString)
                            Throw New ApplicationException(strError)
                    End Select

                Else
                    strError = "Cannot detect control type"
                    Throw New ApplicationException(strError)
                End If

            Catch ex As System.Exception

                ' Every failure comes back as a plain Exception that carries only the message; the
                ' original type and stack trace are dropped.
                Throw New System.Exception(ex.Message)

            Finally

                ' Closes whichever key the variable holds at this point: the opened subkey, or the
                ' hive root if opening threw.
                If objRegistry IsNot Nothing Then
                    objRegistry.Close()
                End If

            End Try

        End Sub

#End Region 'Helper functions

    End Class 'CBase

End Namespace
