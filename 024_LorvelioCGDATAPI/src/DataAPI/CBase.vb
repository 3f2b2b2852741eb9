Imports System.Threading
Imports System.Security
Imports Lorvelio.CGDATAPI.Enumerations
Imports Lorvelio.DataApi
Imports Lorvelio.Licensing
Imports Microsoft.Win32

Namespace DataAPI
    ''' <summary>
    ''' Base for the data classes. Shared fields hold one API connection, one logger, the licence
    ''' result and the master function list for all instances. The first constructor sets them up;
    ''' ShutDown releases the API and the logger.
    ''' </summary>
    Public MustInherit Class CBase
        ''' <summary>
        ''' Shared by every instance. ShutDown closes it for all of them.
        ''' </summary>
        Friend Shared m_objApi As CApi

        Protected Shared ReadOnly m_objBaseLock As New Object
        Protected Shared m_intMetricDecimals As Integer
        Protected Shared m_intInchDecimals As Integer

        Protected Shared MM_DATA_UNIT As Integer = 3
        Protected Shared m_blnInitialized As Boolean

        Protected Shared m_intMaxCommonVarialbeCount As Integer
        Protected Shared m_intWaitTime As Integer = 100

        ''' <summary>
        ''' Declared with upper bound 100, so it holds 101 entries, indices 0 to 100.
        ''' </summary>
        Protected Shared m_intValidatedSubSystem(100) As Integer ' Validated sub-system
        ''' <summary>
        ''' Stays P300G unless DetectControlType assigns another type.
        ''' </summary>
        Private Shared m_enControlType As ControlTypeEnum = ControlTypeEnum.P300G
        Private Shared m_blnMicronSpec As Boolean = False
        Private Shared m_enApiType As ApiTypeEnum = ApiTypeEnum.THINC_API

        Protected m_nSubSystem As Int16
        Protected m_intCurrentSubSystem As Integer

        Protected m_nStyle As Int16

        Protected m_intDataUnit As Integer


        ''' <summary>
        ''' These are the Integer limits stored as Double. GetDoubleDataValue returns them for
        ''' non-numeric data, so a caller recognises an overflow reading by its value.
        ''' </summary>
        Protected m_dblOverflowPositiveValue As Double = 2147483647
        Protected m_dblOverflowNegativeValue As Double = -2147483648

        Protected m_objLock As Object

        Private m_blnCreated As Boolean

        Private m_strClassName As String
        Private m_strClassId As String
        Private m_LogType As LoggingLevelEnum

        ' License Manager object
        Private m_objLicenseMgr As CLicenseMgr
        ''' <summary>
        ''' The constructors overwrite this before the licence check, so the check-out never uses
        ''' this initial value.
        ''' </summary>
        Private m_strFeatureName As String = "Lorvelio.CGCMDAPI.All"
        Private Const m_strLicenseFileName As String = "D:\Program files\Lorvelio\Licenses\lorvelio.api.lic"
        Private m_strFeatureLabel As String = "AllFeatures"
        Private m_strFeatureVersion As String
        Private Const m_strLicenseFilePath As String = "D:\Program files\Lorvelio\Licenses\"


        ' OCJ file names
        Private Const m_strOCJCommandAPILib As String = "C:\OSP-P\VOLANTE\CRAD\GCMDAPI.EXE"
        Private Const m_strOCJSoftswitchILib As String = "C:\OSP-P\VOLANTE\Softswitch.EXE"
        Private Const m_strOCJDataAPIDll As String = "C:\OSP-P\VOLANTE\Images\Grinder.dll"

        Private Const m_strRegistryThincApi As String = "SOFTWARE\OAC\Thinc-API"
        Private Const m_strRegistryThincApiOspControl As String = "OSPCONTROL"
        Private Const m_strRegistryThincApiMicronSpec As String = "MICRON"

        ' NC & Software version 
        Private m_intNCMajor As Integer
        Private m_intNCMinor As Integer
        Private m_intNCBuild As Integer
        Private m_intNCRevision As Integer

        Private m_intSWMajor As Integer
        Private m_intSWMinor As Integer
        Private m_intSWBuild As Integer
        Private m_intSWRevision As Integer

        Private m_dblNCMajorVersion As Double
        Private m_dblNCMinorVersion As Double
        Private m_dblSWMajorVersion As Double
        Private m_dblSWMinorVersion As Double

        ' Other control variables
        Private Shared m_blnCheckFeatures As Boolean
        Private Shared m_arMasterFunctionList As ArrayList
        Private Shared m_blnValidateDependency As Boolean
        ''' <summary>
        ''' Both stay 0 until SetMicronOption runs.
        ''' </summary>
        Private Shared m_intMetricConversionUnit, m_intInchConversionUnit As Integer
        Private Shared m_blnMicronOption As Boolean
        ''' <summary>
        ''' Sized per instance by the constructor, 100 slots in one and 10 in the other. It is
        ''' filled from the master list; slots not copied keep the Boolean default False.
        ''' </summary>
        Private m_arFunctionList As Array

        Private m_strEntryAssembly As String

        Private Shared m_strFullLoggingName As String
        Private Shared m_strLoggingName As String
        Protected m_enLoggingLevel As LoggingLevelEnum

        Private Shared m_objLogger As Lorvelio.ApiLog2.CApiLog


        ' Constructor
        ' strClassId - String value of class ID
        ' strClassName - String value of class name
        Public Sub New(ByVal strClassId As String, ByVal strClassName As String)
            ' The lock is required to give some time to let object application know it is 
            ' initial create only once. Otherwise, there will be exceptions for the application.
            Dim blnLockFlag As Boolean = False

            ' Declare variable
            Dim strParametersBuffer As String
            Dim strMessageBuffer As String
            Dim strFunctionName As String
            Dim strLogMessage As String

            Dim strError As String
            Dim strOutput As String
            Dim blnCreated As Boolean

            Try
                ' Take the shared lock
                Monitor.Enter(m_objBaseLock, blnLockFlag)

                ' Initial local variable before logging & initial
                strParametersBuffer = ""
                strError = ""
                strFunctionName = "New"
                strOutput = ""
                strLogMessage = ""
                strMessageBuffer = ""

                blnCreated = True

                Try
                    ' Set logging level to logSet
                    m_enLoggingLevel = LoggingLevelEnum.logSet
                    ' Initial other object instance variable
                    m_objLock = New Object

                    If m_enApiType = ApiTypeEnum.THINC_API Then
                        ' Setup api API library
                        ' Generates warning 46 : Conversion from string to SecureString is not secure, unless it is a string literal
                        ' http://msdn.microsoft.com/en-us/library/b772ad94.aspx
                        ' Please refer to the above link for more details
                        ' Dont see a valid way of fixing this
                        ' CSpellNet.NET reports this as false positive.  Do not run this again for the next 5 years.  08/06/2015
                        ' To get the list of false positives, run CSpell.Net executable. 
                        ' It looks for .spellnet.xml files in current working directory.
                        ' Open a DOS command prompt by typing cmd.exe in Run window.  
                        ' cd to the C:\Lorvelio\Libraries\Data directory and type CSpellNet.exe
                        Dim strFuncLibrary As SecureString = New SecureString
                        Dim strLibrary As SecureString = New SecureString

                        Dim strFuncLib As String = "ncg_data_api_func_tab"
                        Dim strLib As String = "C:\\OSP-P\\SHAREDDLL\\GDATAPI.dll"
                        For Each c As Char In strFuncLib.ToCharArray()
                            strFuncLibrary.AppendChar(c)
                        Next

                        For Each c As Char In strLib.ToCharArray()
                            strLibrary.AppendChar(c)
                        Next

                        ' Only the first construction, or the first after ShutDown, creates the
                        ' API object. The SecureStrings built on later constructions are not used.
                        If m_objApi Is Nothing Then
                            m_objApi = New CApi(strFuncLibrary, strLibrary)
                        End If
                    Else
                        ' Any API type other than the default stops construction here, before
                        ' logging or licence state is touched.
                        Throw New NotImplementedException("Other API cannot be supported yet")
                    End If

                    strParametersBuffer &= "("
                    ' strClassId and strClassName must not be Nothing. ToString on Nothing throws
                    ' NullReferenceException before any field is stored.
                    strParametersBuffer &= String.Format("strClassId {0}", strClassId.ToString)
                    strParametersBuffer &= ", "
                    strParametersBuffer &= String.Format("strClassName {0}", strClassName.ToString)
                    strParametersBuffer &= ") - "

                    strError = String.Format("{0}{1}", strFunctionName, strParametersBuffer)
                    m_strClassId = strClassId
                    m_strClassName = strClassName

                    Try
                        ' Get executing Method
                        m_strEntryAssembly = System.Reflection.Assembly.GetEntryAssembly.FullName
                    Catch ex As Exception
                        m_strEntryAssembly = "UNKNOWN ASSEMBLY"
                    End Try

                    ' The first instance constructed fixes the full logging name, and later
                    ' instances share it.
                    If m_strFullLoggingName Is Nothing Then
                        m_strFullLoggingName = String.Format("{0} - {1}", System.Reflection.Assembly.GetExecutingAssembly.FullName, m_strEntryAssembly)
                    End If

                    ' Create logging service.
                    CreateLoggingService()

                    ' Create function array
                    m_arFunctionList = Array.CreateInstance(GetType(Boolean), 100)

                    ' Validate dependency files
                    If Not m_blnValidateDependency Then
                        ' Dependency files are validated once for all instances. If validation
                        ' throws, the flag stays False and the next construction validates again.
                        ValidateDependencyFiles(strClassId)
                        m_blnValidateDependency = True
                    End If

                    ' The licence and feature check runs once for all instances. If it throws,
                    ' m_blnCheckFeatures stays False and the next construction repeats it, while
                    ' the API object and logger created above are kept. ArrayList.CopyTo throws
                    ' ArgumentException if the master list has more entries than the 100-slot
                    ' function list.
                    If m_blnCheckFeatures = False Then
                        ' Register file for first time only
                        ' Register look up table for the first time
                        ' Log message before API execute it
                        LogMessage(System.Reflection.MethodBase.GetCurrentMethod.ToString, strParametersBuffer, LoggingLevelEnum.logAll)
                        DetectControlType()
                        ' Create master function list
                        m_arMasterFunctionList = New ArrayList

                        ' Get license manager
                        m_objLicenseMgr = New CLicenseMgr

                        ' Get our own version
                        Dim currentVersion As System.Version = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version
                        ' Set version information to license 
                        ' Set the version numbers accordingly. Always use x.0 as version number.  x.1 will not be accepted.
                        m_strFeatureVersion = String.Format("{0}.{1}", currentVersion.Major.ToString, currentVersion.Minor.ToString)

                        ' Check in the master license
                        m_strFeatureName = "Lorvelio.CGDATAPI.All"
                        ' The licence is checked out under this name and label, with
                        ' m_strFeatureVersion holding only major.minor of this assembly, e.g. 3.2
                        ' for version 3.2.1.0.
                        m_strFeatureLabel = "AllFeatures"
                        ' CheckLicense uses m_objLicenseMgr, which exists only between its
                        ' creation above and its release below.
                        CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)

                        ' Check options
                        CheckFeatures()

                        ' Copy to function list
                        m_arMasterFunctionList.CopyTo(m_arFunctionList)

                        ' All 101 entries are reset to -1 here. The three-argument constructor
                        ' does not reset them.
                        For intIndex As Integer = 0 To (m_intValidatedSubSystem.Length - 1)
                            ' Set to is not validate 
                            m_intValidatedSubSystem(intIndex) = -1
                        Next

                        ' Release instance
                        m_objLicenseMgr = Nothing

                        ' Set flag for not check again
                        m_blnCheckFeatures = True
                    Else
                        ' Copy to function list
                        m_arMasterFunctionList.CopyTo(m_arFunctionList)
                    End If


                Catch ex As Exception
                    Throw
                Finally
                    ' Release resource if any.
                End Try

            Finally
                ' Calling Exit for a monitor not held would throw SynchronizationLockException, so
                ' Exit runs only when Enter succeeded.
                If (blnLockFlag = True) Then
                    Monitor.Exit(m_objBaseLock)
                Else
                    ' Do nothing, no need to do anything.
                End If
            End Try

        End Sub

        ' Constructor
        ' Param - strLoggingName - Application name that is required in logging message.
        ' strClassId - String value of class ID
        ' strClassName - String value of class name
        Public Sub New(ByVal strClassId As String, ByVal strClassName As String, ByVal strLoggingName As String)
            ' The lock is required to give some time to let object application know it is 
            ' initial create only once. Otherwise, there will be exceptions for the application.
            Dim blnLockFlag As Boolean = False

            ' Declare variable
            Dim strParametersBuffer As String
            Dim strMessageBuffer As String
            Dim strFunctionName As String
            Dim strLogMessage As String

            Try
                ' Take the shared lock
                Monitor.Enter(m_objBaseLock, blnLockFlag)

                ' Initial local variable before logging & initial
                strParametersBuffer = ""
                strMessageBuffer = ""
                strFunctionName = "New"
                strLogMessage = "()"

                Dim intMessageID As Integer = 1010
                Dim strMessageText As String = ""
                Dim blnFreeText As Boolean = False

                Dim strTemp As String = ""

                Try
                    ' Set logging level to logSet
                    m_enLoggingLevel = LoggingLevelEnum.logSet
                    ' Initial other object instance variable
                    m_objLock = New Object

                    If m_enApiType = ApiTypeEnum.THINC_API Then
                        ' Setup api API library
                        ' Generates warning 46 : Conversion from string to SecureString is not secure, unless it is a string literal
                        ' http://msdn.microsoft.com/en-us/library/b772ad94.aspx
                        ' Please refer to the above link for more details
                        ' Dont see a valid way of fixing this
                        ' CSpellNet.NET reports this as false positive.  Do not run this again for the next 5 years.  08/06/2015
                        ' To get the list of false positives, run CSpell.Net executable. 
                        ' It looks for .spellnet.xml files in current working directory.
                        ' Open a DOS command prompt by typing cmd.exe in Run window.  
                        ' cd to the C:\Lorvelio\Libraries\Data directory and type CSpellNet.exe
                        Dim strFuncLibrary As SecureString = New SecureString()
                        Dim strLibrary As SecureString = New SecureString()

                        Dim strFuncLib As String = "ncg_data_api_func_tab"
                        Dim strLib As String = "C:\\OSP-P\\SHAREDDLL\\GDATAPI.dll"
                        For Each c As Char In strFuncLib.ToCharArray()
                            strFuncLibrary.AppendChar(c)
                        Next

                        For Each c As Char In strLib.ToCharArray()
                            strLibrary.AppendChar(c)
                        Next

                        If m_objApi Is Nothing Then
                            m_objApi = New CApi(strFuncLibrary, strLibrary)
                        End If
                    Else
                        ' Cannot support other API at this moment
                        Throw New NotImplementedException("Other API cannot be supported yet")
                    End If

                    ' A missing logging name becomes empty so the parameter text below cannot fail
                    ' on it. strClassId and strClassName still must not be Nothing.
                    If strLoggingName Is Nothing Then
                        strLoggingName = ""
                    End If

                    ' Keep log of passed parameters
                    strParametersBuffer &= "("
                    strParametersBuffer &= String.Format("strClassId {0}", strClassId.ToString)
                    strParametersBuffer &= ", "
                    strParametersBuffer &= String.Format("strClassName {0}", strClassName.ToString)
                    strParametersBuffer &= ", "
                    strParametersBuffer &= String.Format("strLoggingName {0}", strLoggingName.ToString)
                    strParametersBuffer &= ") - "

                    ' Set error parameters
                    strMessageBuffer = String.Format("create an instance of CBase for Class ID = '{0}', Class Name = '{1}', logging name = '{2}'", strClassId, strClassName, strLoggingName)

                    ' Keep the Class ID and Name
                    m_strClassId = strClassId
                    m_strClassName = strClassName
                    ' Get logging name for implementation
                    g_strLoggingName = strLoggingName

                    Try
                        ' Get executing Method
                        m_strEntryAssembly = System.Reflection.Assembly.GetEntryAssembly.FullName
                    Catch ex As Exception
                        m_strEntryAssembly = "UNKNOWN ASSEMBLY"
                    End Try

                    ' Only the first instance sets the full logging name. A blank or
                    ' whitespace-only name falls back to the entry assembly name. Names passed to
                    ' later instances go to g_strLoggingName but do not change the full logging
                    ' name.
                    If m_strFullLoggingName Is Nothing Then
                        m_strLoggingName = ""

                        ' Make sure the length of input string is greater than 0.
                        If Not strLoggingName Is Nothing Then
                            m_strLoggingName = String.Copy(strLoggingName)
                        End If

                        If m_strLoggingName.Trim.Length > 0 Then
                            m_strFullLoggingName = String.Format("{0} - {1}", System.Reflection.Assembly.GetExecutingAssembly.FullName, m_strLoggingName)
                        Else
                            m_strFullLoggingName = String.Format("{0} - {1}", System.Reflection.Assembly.GetExecutingAssembly.FullName, m_strEntryAssembly)
                        End If

                    End If

                    ' Create logging service.
                    CreateLoggingService()

                    ' Create function array
                    m_arFunctionList = Array.CreateInstance(GetType(Boolean), 10)

                    ' Validate dependency files
                    If Not m_blnValidateDependency Then
                        ValidateDependencyFiles(strClassId)
                        m_blnValidateDependency = True
                    End If

                    ' This is the same one-time check as in the other constructor, with two
                    ' differences. The function list here has only 10 slots, so the master list
                    ' must hold 10 entries or fewer for CopyTo. m_intValidatedSubSystem is not
                    ' reset on this path.
                    If m_blnCheckFeatures = False Then
                        ' Register file for first time only
                        ' Register look up table for the first time
                        ' Log message before API execute it
                        LogMessage(System.Reflection.MethodBase.GetCurrentMethod.ToString, strParametersBuffer, LoggingLevelEnum.logAll)

                        DetectControlType()
                        ' Create master function list
                        m_arMasterFunctionList = New ArrayList
                        ' Checking license
                        ' Get license manager
                        m_objLicenseMgr = New CLicenseMgr

                        ' Get our own version
                        Dim currentVersion As System.Version = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version
                        ' Set version information to license 
                        ' Set the version numbers accordingly. Always use x.0 as version number.  x.1 will not be accepted.
                        m_strFeatureVersion = String.Format("{0}.{1}", currentVersion.Major.ToString, currentVersion.Minor.ToString)

                        ' Check in the master license
                        m_strFeatureName = "Lorvelio.CGDATAPI.All"
                        m_strFeatureLabel = "AllFeatures"
                        CheckLicense(m_strFeatureName, m_strFeatureVersion, m_strFeatureLabel, m_strLicenseFileName)

                        ' Check options
                        CheckFeatures()

                        ' Copy to function list
                        m_arMasterFunctionList.CopyTo(m_arFunctionList)

                        ' Release instance
                        m_objLicenseMgr = Nothing

                        ' Set flag for not check again
                        m_blnCheckFeatures = True
                    Else
                        ' Copy to function list
                        m_arMasterFunctionList.CopyTo(m_arFunctionList)
                    End If

                Catch ex As Exception
                    Throw
                Finally
                    ' Release resource if any.
                End Try

            Finally
                ' The monitor is released only if Enter took it, as in the other constructor.
                If (blnLockFlag = True) Then
                    Monitor.Exit(m_objBaseLock)
                Else
                    ' Do nothing, no need to do anything.
                End If
            End Try

        End Sub

        Public Sub SetLoggingLevelToGet()
            SetLoggingLevel(LoggingLevelEnum.logGet)
        End Sub

        Public Sub SetLoggingLevelToAll()
            SetLoggingLevel(LoggingLevelEnum.logAll)
        End Sub

        Public Sub SetLoggingLevelToSet()
            SetLoggingLevel(LoggingLevelEnum.logSet)
        End Sub

        Public Function GetLoggingLevel() As LoggingLevelEnum
            Return m_enLoggingLevel
        End Function

        ''' <summary>
        ''' The level is per instance. The shared lock serialises only writers; GetLoggingLevel
        ''' reads without it.
        ''' </summary>
        Protected Sub SetLoggingLevel(ByVal enLoggingLevel As LoggingLevelEnum)
            SyncLock m_objBaseLock
                ' Set LoggingLevel
                m_enLoggingLevel = enLoggingLevel
            End SyncLock
        End Sub

        ''' <summary>
        ''' Only indices 0 and 1 are linear. Every other index returns False, including the rotary
        ''' index 18.
        ''' </summary>
        Protected Function IsLinearAxis(ByVal intAxisIndex As Integer) As Boolean
            Dim blnValue As Boolean = False
            Select Case intAxisIndex
                Case AxisIndexEnum.X_Axis, AxisIndexEnum.Z_Axis
                    blnValue = True
            End Select
            Return blnValue
        End Function

        ''' <summary>
        ''' Only axis index 18 counts as rotary. ConvertUnitToMM and GetDoubleDataValue pass such
        ''' values through without unit conversion.
        ''' </summary>
        Protected Function IsRotaryAxis(ByVal intAxisIndex As Integer) As Boolean
            Dim blnValue As Boolean = False

            Select Case intAxisIndex
                Case AxisIndexEnum.BA_Axis
                    blnValue = True
            End Select

            Return blnValue
        End Function

        ' Get Axis load Axis index by common parameters
        ' Parameters :
        '        enAxisIndex - Axis index
        ' Return
        '        Return Axis load Axis index
        Protected Function GetAxisLoadAxisIndex(ByVal enAxisIndex As AxisIndexEnum) As Integer
            ' Declare local variable
            Dim intAxisLoadAxisIndex As Integer

            ' Only X, Z and BA have an axis-load index. Every other axis throws
            ' NotSupportedException.
            Select Case enAxisIndex
                Case AxisIndexEnum.X_Axis
                    intAxisLoadAxisIndex = 1
                    ' Return, no need to process against any other function.
                    Return intAxisLoadAxisIndex
                Case AxisIndexEnum.Z_Axis
                    intAxisLoadAxisIndex = 2
                    ' Return, no need to process against any other function.
                    Return intAxisLoadAxisIndex
                Case AxisIndexEnum.BA_Axis
                    intAxisLoadAxisIndex = 8
                    ' Return, no need to process against any other function.
                    Return intAxisLoadAxisIndex
                Case Else
                    Throw New NotSupportedException("Invalid Axis Index = " & enAxisIndex.ToString)
            End Select

        End Function

        Protected Function IsMicronOption() As Boolean
            Return m_blnMicronOption
        End Function

        ''' <summary>
        ''' The decimal counts feed RoundToLarger in the unit conversions, and the metric conversion
        ''' unit feeds MicronToMM and MMToMicron. Until this runs all four shared values are 0. They
        ''' are shared, so the setting applies to every instance.
        ''' </summary>
        Protected Sub SetMicronOption(ByVal blnValue As Boolean)
            m_blnMicronOption = blnValue

            ' Micron option changes the number of decimals
            If m_blnMicronOption = True Then
                m_intMetricDecimals = 4
                m_intInchDecimals = 5

                m_intMetricConversionUnit = 10000
                m_intInchConversionUnit = 100000
            Else
                m_intMetricDecimals = 3
                m_intInchDecimals = 4

                m_intMetricConversionUnit = 1000
                m_intInchConversionUnit = 10000
            End If
        End Sub

        ' Convert micro position to MM (Metric)
        ' Parameters :
        '       intValue - integer valued micro
        ' Return
        '       Position in Metric
        Protected Function MicronToMM(ByVal intValue As Integer) As Double
            ' Take the shared lock
            SyncLock m_objBaseLock
                ' Declare variable
                Dim dblReturnValue As Double = 0

                ' Convert integer value to double
                dblReturnValue = intValue
                ' SetMicronOption must have run first. While the unit is still 0, the Double
                ' division gives Infinity or NaN instead of throwing. Example: 12345 gives 12.345
                ' mm with micron off and 1.2345 mm with micron on.
                dblReturnValue = dblReturnValue / m_intMetricConversionUnit
                Return dblReturnValue
            End SyncLock

        End Function

        ' Convert mm (Metric) to micron
        ' Parameters :
        '       dblValue - double valued position you want to convert
        ' Return
        '       Integer valued micron
        Protected Function MMToMicron(ByVal dblValue As Double) As Integer
            ' Convert double value to integer
            Return CInt(dblValue * CDbl(m_intMetricConversionUnit))
        End Function

        ' Convert 16-bit value (negative) to 32-bit value
        ' Parameter :
        ' nValue - Value to be converted
        ' Return :
        ' convert 32 bit value
        Protected Function ConvertInt16ToInt32(ByVal nValue As Int16) As Long
            Dim lValue As Integer
            lValue = nValue
            ' Reinterprets the 16 bits as unsigned: -1 becomes 65535 and -32768 becomes 32768.
            ' Non-negative values pass unchanged.
            If lValue < 0 Then
                lValue = WORD_VALUE + lValue
            End If
            Return lValue
        End Function

        ' Convert 32-bit value (negative) to 64-bit value
        ' Parameter :
        ' intValue - Value to be converted
        ' Return :
        ' convert 64 bit value
        Protected Function ConvertInt32ToInt64(ByVal intValue As Integer) As Long
            Dim lValue As Long
            lValue = intValue
            ' Reinterprets the 32 bits as unsigned: -1 becomes 4294967295 and Integer.MinValue
            ' becomes 2147483648.
            If lValue < 0 Then
                lValue = LONG_WORD_VALUE + lValue
            End If
            Return lValue
        End Function

        ' Get control type
        Protected Function GetControlType() As ControlTypeEnum
            Return m_enControlType
        End Function

        ' Throw application error exception.
        ' Parameter:
        '   strMessage - Failed to ... such as Failed to set tool life
        '   strError - contains the error message.
        Protected Sub ThrowAE(ByVal strMessage As String, ByVal strError As String)
            ' The text reads "Failed to <strMessage> - <strError>". IsValidRange passes the range
            ' text as strMessage and the caller name as strError.
            Throw New ApplicationException(String.Format("Failed to {0} - {1}", strMessage, strError))
        End Sub

        ' Throw not supported exception.
        ' Parameter:
        '   strMessage - Failed to ... such as Failed to set tool life
        '   strError - contains the error message.
        Protected Sub ThrowNE(ByVal strMessage As String, ByVal strError As String)
            Throw New NotSupportedException(String.Format("Failed to {0} - {1}", strMessage, strError))
        End Sub

        Protected Sub ThrowSpecE(ByVal strMessage As String, ByVal strError As String)
            Throw New CAPISpecException(String.Format("Failed to {0} - {1}", strMessage, strError))
        End Sub

        ' Take all exception and convert to proper exception base on API specifications.
        ' Parameters :
        '   strFunctionName - function name
        '   strParameters - parameters of the function.
        '   objEx - Exception object.
        ' Remarks :
        ' This routine assumes PBC has already logged exception pertinent to the calls to API.
        ' PBC also assumes that method that take AllExceptionHandler will not call LogError 
        ' before invoking AllExceptionHandler.
        Protected Sub AllExceptionHandler(ByVal strFunctionName As String, ByRef strParameters As String, ByRef objEx As Exception)
            Dim strMessage As String = ""
            ' Take all exceptions and covert them to proper API exception.
            If TypeOf objEx Is System.ArgumentOutOfRangeException Then
                ' Log ArgumentOutOfRangeException exception
                LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)
                ' Throw Application error exception
                Throw New ApplicationException(objEx.Message, objEx)

            ElseIf TypeOf objEx Is System.ApplicationException Then
                ' Log ApplicationException exception
                LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)
                ' Throw Application error exception
                Throw New ApplicationException(objEx.Message, objEx)

            ElseIf TypeOf objEx Is System.NotSupportedException Then
                ' Log NotSupportedException exception
                LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)
                ' Throw not supported exception
                Throw New NotSupportedException(objEx.Message, objEx)

            ElseIf TypeOf objEx Is System.ArgumentException Then
                ' Argument exception
                strMessage = String.Format("Exception occurs in {0}.{1}{2}: {3}", m_strClassName, strFunctionName, strParameters, objEx.Message)
                LogExceptionMessage(strFunctionName, strParameters, strMessage)
                ' Throw not supported exception
                Throw New NotSupportedException(strMessage, objEx)

            Else
                ' Throw the general exception ....
                strMessage = String.Format("Exception occurs in {0}.{1}{2}: {3}", m_strClassName, strFunctionName, strParameters, objEx.ToString)
                LogExceptionMessage(strFunctionName, strParameters, objEx.ToString)
                ' Throw general exception
                strMessage = String.Format("Exception occurs in {0}.{1}{2}: {3}", m_strClassName, strFunctionName, strParameters, objEx.Message)
                Throw New Exception(objEx.Message, objEx)

            End If
        End Sub

        ' Taking care of exception pertaining to underline logging mechanism.
        ' Parameter :
        '   strFunctionName - function we are logging for
        '   strParameters - parameters we are logging for
        '   strError - error message we are logging for
        Private Sub LogExceptionMessage(ByVal strFunctionName As String, ByRef strParameters As String, ByRef strError As String)
            Try
                ' Written at logException regardless of the instance level. After ShutDown the
                ' logger is Nothing, so this throws the wrapper Exception.
                m_objLogger.Log(m_strFullLoggingName, m_strClassName, strFunctionName, strParameters, strError, LoggingLevelEnum.logException)
            Catch objEx As Exception
                ' Just throw it for now.
                ' This is to take care of underlined logging mechanism throwing exception.  
                Throw New Exception(String.Format("Failed to log for function name {0}, function parameters {1}, logging level {2} - {3})", strFunctionName, strParameters, LoggingLevelEnum.logException.ToString, objEx.Message), objEx)
            End Try
        End Sub


        ' Take care of logging
        ' Parameters :
        '   strFunctionName - method name such as SetToolOffset.
        '   strParameters - parameters we are logging.
        '   enLoggingLevel - logging level of the message
        ' Remarks:
        ' Log message to set value or error message that needs to be logged from caller.
        Protected Sub LogMessage(ByVal strFunctionName As String, ByRef strParameters As String, ByVal enLoggingLevel As LoggingLevelEnum)
            Try
                ' Logs only when the instance level is not below the message level in the enum's
                ' numeric order. The message text is the entry assembly name.
                If Not (m_enLoggingLevel < enLoggingLevel) Then
                    ' Log message to set error message that needs to be logged from caller.
                    m_objLogger.Log(m_strFullLoggingName, m_strClassName, strFunctionName, strParameters, m_strEntryAssembly, enLoggingLevel)
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("Failed to log for function name {0}, function parameters {1}, logging level {2} - {3})", strFunctionName, strParameters, enLoggingLevel.ToString, ex.Message), ex)
            End Try
        End Sub

        ' Take care of logging
        ''' <summary>
        ''' Log routine to log parameter information.
        ''' </summary>
        ''' <remarks>
        ''' Log message to set value or error message that needs to be logged from caller.
        ''' Ex., the method name, exception message etc.
        ''' </remarks>
        Protected Sub LogMessage(ByVal strFunctionName As String, ByVal strParameters As String, ByRef strLogMessage As String, ByVal enLoggingLevel As LoggingLevelEnum, ByVal blnError As Boolean)
            Try
                ' With blnError True nothing is logged and strLogMessage is left unchanged.
                If blnError = False Then
                    ' strLogMessage is ByRef, so the caller's string gets the entry-assembly
                    ' prefix even when the level filters the message out. Passing the same
                    ' variable twice prefixes it twice.
                    strLogMessage = String.Format("{0} - {1}", m_strEntryAssembly, strLogMessage)

                    If Not (m_enLoggingLevel < enLoggingLevel) Then
                        ' Log message to set error message that needs to be logged from caller.
                        m_objLogger.Log(m_strFullLoggingName, m_strClassName, strFunctionName, strParameters, strLogMessage, enLoggingLevel)
                    End If
                End If

            Catch ex As Exception
                Throw New Exception(String.Format("Failed to log for function name {0}, function parameters {1},logging level {2} - {3}", strFunctionName, strParameters, enLoggingLevel.ToString, ex.Message), ex)
            End Try
        End Sub

        ' Check return error code and process to generate exceptions
        ' Parameter :
        '   nReturnErrorCode - return error code that we need to process.
        '   strSource - message that we need to use to throw exception.
        ' Remarks :
        '   This method handles the command API error code also. 
        Protected Sub CheckErrorCode(ByVal nReturnErrorCode As Int16, ByVal strSource As String)

            Dim strMessage As String = ""
            Dim strParametersBuffer As String = ""
            Dim strError As String = ""
            Dim intMessageID As Integer = 100
            Dim strFunctionName As String = "CheckErrorCode"

            Try
                SyncLock m_objLock
                    ' Keep log of passed parameters
                    strParametersBuffer &= "("
                    strParametersBuffer &= String.Format("nReturnErrorCode {0}", nReturnErrorCode.ToString)
                    strParametersBuffer &= ", "
                    strParametersBuffer &= String.Format("strSource {0}", strSource)
                    strParametersBuffer &= ") - "

                    ' Zero is success. Positive codes come from the control API and become
                    ' ApplicationException. Negative codes are library-level results and become
                    ' NotSupportedException. Returning from inside SyncLock still releases
                    ' m_objLock.
                    If nReturnErrorCode = 0 Then
                        ' No error occurs
                        Return
                    ElseIf nReturnErrorCode > 0 Then
                        ' Error occurs for API
                        ' Check the command API error number
                        Select Case nReturnErrorCode
                            Case 1
                                strMessage = String.Format("Error occurs in {0}: Error Code {1} - {2} ", strSource, nReturnErrorCode.ToString, "Input data is out of range")
                            Case 59
                                ' Error message : "Illegal execution of invalid operation"
                                ' Possiable reason is try to set the CMNVAR value while the 
                                ' OSP control is running
                                strMessage = String.Format("Error occurs in {0}: Error Code {1} - {2} ", strSource, nReturnErrorCode.ToString, "Operation cannot be performed while NC is running")
                            Case 271
                                ' Error message : "Illegal function calls"
                                ' try to ready a AXLM value while CNC is in AUTO mode or EXECUTE mode
                                strMessage = String.Format("Error occurs in {0}: Error Code {1} - {2} ", strSource, nReturnErrorCode.ToString, "Operation cannot be performed under current NC condition")
                            Case Else
                                strMessage = String.Format("Error occurs in {0}: {1}", strSource, String.Format("Unknown return error code: {0}", nReturnErrorCode))
                        End Select
                        Throw New ApplicationException(strMessage.ToString)
                    ElseIf nReturnErrorCode < 0 Then
                        ' Error occurs for method level.
                        Select Case nReturnErrorCode
                            Case -1
                                strMessage = String.Format("Error occurs in {0}: {1}", strSource, "Invalid operation")
                                Throw New NotSupportedException(strMessage)
                            Case -2
                                strMessage = String.Format("Error occurs in {0}: {1}", strSource, "Invalid index range")
                                Throw New NotSupportedException(strMessage)
                            Case -3
                                strMessage = String.Format("Error occurs in {0}: {1}", strSource, "Invalid Axis/Index/Tool range")
                                Throw New NotSupportedException(strMessage)
                            Case -4
                                strMessage = String.Format("Error occurs in {0}: {1}", strSource, "Invalid style assignment")
                                Throw New NotSupportedException(strMessage)
                            Case -5
                                strMessage = String.Format("Error occurs in {0}: {1}", strSource, "No specification")
                                Throw New NotSupportedException(strMessage)
                            Case -8
                                strMessage = String.Format("Error occurs in {0}: {1}", strSource, "Invalid sub system for this operation")
                                Throw New NotSupportedException(strMessage)
                            Case -9
                                strMessage = String.Format("Error occurs in {0}: {1}", strSource, "Invalid parameter index range")
                                Throw New NotSupportedException(strMessage)
                            Case -50
                                strMessage = String.Format("Error occurs in {0}: {1}", strSource, "NC starting error")
                                Throw New NotSupportedException(strMessage)
                            Case -999
                                strMessage = String.Format("Error occurs in {0}: {1}", strSource, "Un-initialized sub system")
                                Throw New NotSupportedException(strMessage)
                            Case Else
                                strMessage = String.Format("Error occurs in {0}: {1}", strSource, "Unknown Error")
                                Throw New NotSupportedException(strMessage)

                        End Select
                    End If
                End SyncLock
            Catch ex As ArgumentOutOfRangeException
                Throw ex
            Catch ex As NotSupportedException
                Throw ex
            Catch ex As ApplicationException
                Throw ex
            Catch ex As Exception
                ' Internal error, log message.
                LogExceptionMessage(strFunctionName, strParametersBuffer, ex.ToString)
                strMessage = String.Format("Error occurs in {0}: {1}", strSource, String.Format("{0}", ex.Message))
                Throw New Exception(strMessage)
            End Try
        End Sub

        ' Check and set unit
        ' Parameter :
        '   enDataUnit - integer value (0/1)
        '   0 - Metric (millimeter)
        '   1 - inch 
        '   See DataUnitEnum
        ' Return :
        '   True/False to indicate value is set.
        Protected Function SetUnit(ByVal enDataUnit As DataUnitEnum) As Boolean
            ' Return flag
            Dim blnResult As Boolean = False

            SyncLock m_objBaseLock
                blnResult = False
                ' An unknown value leaves m_intDataUnit unchanged and returns False, so the
                ' previous unit keeps applying.
                Select Case enDataUnit
                    Case DataUnitEnum.Inch
                        m_intDataUnit = CInt(DataUnitEnum.Inch)
                        blnResult = True

                    Case DataUnitEnum.Metric
                        m_intDataUnit = CInt(DataUnitEnum.Metric)
                        blnResult = True

                    Case Else
                        ' Data unit not valid
                        ' Do nothing - Leave blnResult to false
                End Select
                Return blnResult
            End SyncLock
        End Function

        ' Convert value in metric to inch
        ' Parameters :
        '   dblValue - Double value
        ' Return :
        '   Double value
        Protected Function ConvertUnitToInch(ByVal dblValue As Double) As Double
            SyncLock m_objBaseLock
                ' Any data unit above Metric is treated as inch. Example with 4 inch decimals: 10
                ' mm / 25.4 = 0.393700…, rounded to 0.3937.
                If m_intDataUnit > CInt(DataUnitEnum.Metric) Then
                    ' Convert to inch
                    dblValue = RoundToLarger((dblValue / 25.4), m_intInchDecimals)
                End If
                Return dblValue
            End SyncLock
        End Function

        ' Convert unit to inch
        ' Parameters :
        '   dblValue - value to be converted.
        ' Return :
        '   Double - convert value
        Protected Function ConvertUnitToInch2(ByVal dblValue As Double, intPrecision As Integer) As Double
            ' Same rule as ConvertUnitToInch, with a caller-chosen precision and without the
            ' lock.
            If m_intDataUnit > CInt(DataUnitEnum.Metric) Then
                ' Convert to inch
                dblValue = RoundToLarger((dblValue / 25.4), intPrecision)
            End If
            Return dblValue
        End Function

        ' Convert unit to mm
        ' Parameters :
        '   dblValue - value to be converted.
        '   intAxisIndex - rotary axis values are returned unchanged
        ' Return :
        '   Double - convert value
        Protected Function ConvertUnitToMM(ByVal dblValue As Double, Optional ByVal intAxisIndex As Integer = 0) As Double
            ' Rotary values are returned without rounding or conversion. The default index 0 is
            ' not rotary, so values are converted unless an axis is given.
            If IsRotaryAxis(intAxisIndex) = True Then
                Return dblValue
            End If

            ' Example with 4 inch and 3 metric decimals: 1.23456 in is rounded to 1.2346, times
            ' 25.4 gives 31.35884, rounded to 31.359 mm.
            If m_intDataUnit > CInt(DataUnitEnum.Metric) Then
                ' Round inch value
                dblValue = RoundToLarger(dblValue, m_intInchDecimals)
                ' Convert from UI to API
                dblValue = RoundToLarger(dblValue * 25.4, m_intMetricDecimals)
            Else
                ' Convert UI to API
                dblValue = RoundToLarger(dblValue, m_intMetricDecimals)
            End If
            Return dblValue
        End Function

        ' Convert unit to mm
        ' Parameters :
        '   dblValue - value to be converted.
        '   intInchPrecision - Inch decimal places
        '   intMetricPrecision - metric decimal places
        ' Return :
        '   Double - convert value
        Protected Function ConvertUnitToMM2(ByVal dblValue As Double, ByVal intInchPrecision As Integer, ByVal intMetricPrecision As Integer) As Double
            ' Same steps as ConvertUnitToMM with caller-chosen precisions and no rotary exemption.
            If m_intDataUnit > CInt(DataUnitEnum.Metric) Then
                ' Round inch value
                dblValue = RoundToLarger(dblValue, intInchPrecision)
                ' Convert from UI to API
                dblValue = RoundToLarger(dblValue * 25.4, intMetricPrecision)
            Else
                ' Convert UI to API
                dblValue = RoundToLarger(dblValue, intMetricPrecision)
            End If
            Return dblValue
        End Function

        ' Convert metric value to feet
        ' Parameters :
        '   dblValue - Double value
        ' Return :
        '   Double value
        Protected Function ConvertMetricToFeet(ByVal dblValue As Double) As Double

            ' 3.28083989 is feet per metre. The value is unchanged when the data unit and the NC
            ' unit agree. Metric data with an inch NC is multiplied, e.g. 10 becomes 32.8083989;
            ' inch data with a metric NC is divided. Each call queries the NC through
            ' IsNCMetricSystem.
            If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                ' In metric system

                If IsNCMetricSystem() = True Then
                    Return dblValue
                End If

                ' Set to NC
                dblValue = dblValue * 3.28083989
            Else
                ' In English system

                If IsNCMetricSystem() = False Then
                    Return dblValue
                End If

                ' Get from NC
                dblValue = dblValue / 3.28083989
            End If
            Return dblValue
        End Function

        ' Convert metric to feet
        ' Parameters :
        '   dblValue - Double value
        ' Return :
        '   Double value
        Protected Function ConvertMetricToFeetSet(ByVal dblValue As Double) As Double

            ' Same rule as ConvertMetricToFeet, used for values being written.
            If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                ' In metric system

                If IsNCMetricSystem() = True Then
                    Return dblValue
                End If
                ' Set from GUI
                dblValue = dblValue * 3.28083989
            Else
                ' In English system

                If IsNCMetricSystem() = False Then
                    Return dblValue
                End If
                ' Set from GUI
                dblValue = dblValue / 3.28083989
            End If
            Return dblValue
        End Function

        ' Convert metric to feet
        ' Parameters :
        '   dblValue - Double value
        ' Return :
        '   Double value
        Protected Function ConvertMetricToFeetGet(ByVal dblValue As Double) As Double

            ' Reverse direction of ConvertMetricToFeetSet. Metric data with an inch NC is divided
            ' by 3.28083989, and inch data with a metric NC is multiplied.
            If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                ' In metric system

                If IsNCMetricSystem() = True Then
                    Return dblValue
                End If
                ' Get from GUI
                dblValue = dblValue / 3.28083989
            Else
                ' In English system
                If IsNCMetricSystem() = False Then
                    Return dblValue
                End If
                ' Get from GUI
                dblValue = dblValue * 3.28083989
            End If
            Return dblValue
        End Function

        ' Round input value to required decimal place.
        ' Parameters :
        '   dblValue - value to round to.
        '   intPrecision - precision required.
        ' Return :
        '   rounded value based on precision intPrecision
        Protected Function RoundToLarger(ByVal dblValue As Double, ByVal intPrecision As Integer) As Double
            ' The lock is required to give some time to
            ' let object application know it is 
            ' initial create only once. Otherwise, 
            ' there will be exceptions for the application.
            Dim blnLockFlag As Boolean = False
            Dim blnNegativeFlag As Boolean
            Dim dblUnit, dblUnitTemp, dblRoundTemp As Double
            Dim intPrec As Integer
            Dim strParamBuf As String
            Dim strMessageBuffer As String
            Dim strFunctionName As String
            Dim strLogMessage As String

            Try
                ' Take the shared lock
                Monitor.Enter(m_objBaseLock, blnLockFlag)

                blnNegativeFlag = False

                strFunctionName = "RoundToLarger"
                strParamBuf = ""
                strLogMessage = ""
                strMessageBuffer = ""

                intPrec = 0
                dblUnit = 0.0
                dblUnitTemp = 0.0
                dblRoundTemp = 0.0

                ' Half a unit of the last kept digit, e.g. 0.0005 for intPrecision 3. It takes the
                ' sign of the value so that Fix, which truncates toward zero, rounds halves away
                ' from zero for negative values too.
                dblUnitTemp = (5.0 / (10.0 ^ (intPrecision + 1)))

                If dblValue < 0 Then
                    dblUnitTemp = dblUnitTemp * -1
                End If

                dblUnitTemp = dblValue + dblUnitTemp

                ' Worked example at precision 3: 1.23456 + 0.0005 = 1.23506, times 1000 = 1235.06,
                ' Fix gives 1235, scaled back 1.235. In the same way -1.23456 becomes -1.235.
                dblUnit = dblUnitTemp * (10.0 ^ intPrecision)
                dblRoundTemp = Fix(dblUnit)

                ' Scale back to the required precision
                dblUnit = dblRoundTemp / (10.0 ^ intPrecision)
                Return dblUnit

            Finally

                ' Check for thread block.
                If (blnLockFlag = True) Then
                    ' Release lock
                    Monitor.Exit(m_objBaseLock)
                Else

                End If

            End Try
        End Function

        Protected Sub ValidateFunction(ByVal intFunctionIndex As Integer, ByVal intFunctionErrorCode As Integer, ByVal strSource As String)

            Dim blnIsValidateFunction As Boolean = False

            ' The index must lie inside m_arFunctionList, which has 100 or 10 slots depending on
            ' the constructor; outside it GetValue throws IndexOutOfRangeException. A False slot
            ' throws NotSupportedException with the coded message.
            blnIsValidateFunction = CBool(m_arFunctionList.GetValue(intFunctionIndex))

            If blnIsValidateFunction = False Then
                Dim strMessage As String = ""
                Dim strErrorCodename As String = ""
                strErrorCodename = GetErrorCode(intFunctionErrorCode)
                strMessage = String.Format("{0} Failed to {1} - {2}", strErrorCodename, strSource, "Invalid Operation - Function cannot be supported by current NC version")
                Throw New NotSupportedException(strMessage)

            End If

        End Sub

        Protected Sub ValidateFeatureSet(ByVal intFeatureSetIndex As Integer, ByVal intFunctionErrorCode As Integer, ByVal strSource As String)

            Dim blnIsValidFeature As Boolean = False

            ' Reads the same list as ValidateFunction, so feature indices and function indices
            ' share one array.
            blnIsValidFeature = CBool(m_arFunctionList.GetValue(intFeatureSetIndex))

            If blnIsValidFeature = False Then
                Dim strMessage As String = ""
                Dim strErrorCodename As String = ""
                strErrorCodename = GetErrorCode(intFunctionErrorCode)
                strMessage = String.Format("{0} Failed to {1} - {2}", strErrorCodename, strSource, "Invalid Operation - Function cannot be supported by current NC version")
                Throw New NotSupportedException(strMessage)

            End If

        End Sub

        Protected Sub ValidateControlType(ByVal intFunctionErrorCode As Integer, ByVal strSource As String)
            ' Only P100 is rejected here; every other control type passes.
            If m_enControlType = ControlTypeEnum.P100 Then
                Dim strMessage As String = ""
                Dim strErrorCodename As String = ""
                Dim intControlType As Integer
                intControlType = CInt(m_enControlType)
                strErrorCodename = GetErrorCode(intFunctionErrorCode)
                strMessage = String.Format("{0} Failed to {1} - {2}{3}", strErrorCodename, strSource, "Invalid Operation - Function cannot be supported by current control type", [Enum].GetName(GetType(ControlTypeEnum), intControlType))
                Throw New NotSupportedException(strMessage)
            End If
        End Sub

        ' Validate if control type is valid
        ' Parameter : 
        '       intControlType - Control Type
        '       intFunctionErrorCode - error code
        '       strSource - function name
        '       enValidateLevel - validation level
        Protected Sub ValidateControlType(ByVal intControlType As Integer, ByVal intFunctionErrorCode As Integer, ByVal strSource As String, ByVal enValidateLevel As ValidateLevelEnum)
            ' Declare variable
            Dim blnIsError As Boolean = False
            Dim intLevel As Integer
            Dim strErrorCodename As String = ""
            Dim strMessage As String = ""

            intLevel = CInt(enValidateLevel)
            ' Equal requires exactly intControlType. LessThan rejects controls below it, so the
            ' control must be at least that value. GreaterThan rejects controls above it, so the
            ' control must be at most that value.
            Select Case enValidateLevel
                Case ValidateLevelEnum.Equal
                    If m_enControlType <> intControlType Then
                        blnIsError = True
                    End If

                Case ValidateLevelEnum.LessThan
                    If m_enControlType < intControlType Then
                        blnIsError = True
                    End If

                Case ValidateLevelEnum.GreaterThan
                    If m_enControlType > intControlType Then
                        blnIsError = True
                    End If

                Case ValidateLevelEnum.AndTo
                    ' MPSIM enum is different from it. No converstion required
                    ' 8r 1 --> OSPM(MPSIM)                      ;M/Si Board
                    ' 8r 2 --> OSPL(MPSIM)                      ;L CPU
                    ' 8r 4 --> OSPSP(MPSIM)                     ;SmartPlus
                    ' 8r 8 --> OSPLP(MPSIM)                     ;LoaderPlus
                    ' &r40 --> SYSV1(MPSIM)                     ;Voice I/O
                    ' &r80 --> OSPG(MPSIM)                     ;GSI CPU
                    ' &r100 --> OSPD                           ;OSPD
                    ' &r6000 --> OSPSP+OSPLP                   ;SmartPlus & LoaderPlus
                    ' CLASS CMNVAR = &r6009
                    If (m_enControlType And intControlType) = 0 Then
                        ' AndTo treats intControlType as a bit mask and rejects the control only
                        ' when no bit is shared. For example, a mask of 12 accepts any control
                        ' value that contains bit 4 or bit 8.
                        blnIsError = True
                    End If

                ' An unknown level throws even when the control type would have matched.
                Case Else
                    ' Invalid validate level, throw exception
                    Throw New NotSupportedException(String.Format("Invalid validate level = {0}", intLevel.ToString))
            End Select

            If blnIsError = True Then
                strErrorCodename = GetErrorCode(intFunctionErrorCode)
                strMessage = String.Format("{0} Failed to {1} - {2}{3}", strErrorCodename, strSource, "Invalid Operation - Function cannot be supported by current control type", [Enum].GetName(GetType(ControlTypeEnum), m_enControlType))
                Throw New NotSupportedException(strMessage.ToString)
            End If

        End Sub

        ' Get API sub system number based on input sub system number
        ' Parameters :
        '   enSubSystem - sub system number
        ' Return :
        '   API sub system number
        Protected Shared Function GetSubSystem(ByVal enSubSystem As Integer) As Integer
            ' Declare local variable
            Dim strMessage As String = ""

            ' Bring from direct sub system to API
            Select Case enSubSystem
                ' Only inputs 0, 1, 3, 4, 6 and 7 map to an API number. Any other input, including
                ' 2 and 5, throws NotSupportedException.
                Case 0
                    Return 0

                Case 1
                    Return 5

                Case 3
                    Return 19

                Case 4
                    Return 20

                Case 6
                    Return 22

                Case 7
                    Return 23

                Case Else
                    ' Invalid sub system
                    ' Get the string value
                    strMessage = String.Format("Sub system {0} is not valid", enSubSystem.ToString)
                    Throw New NotSupportedException(strMessage)
            End Select

        End Function

        ''' <summary>
        ''' Numeric text goes through CDbl, which uses the current culture, then through
        ''' ConvertUnitToInch unless the axis is rotary. Non-numeric text returns the overflow value
        ''' without unit conversion: positive if it contains '+', otherwise negative. Empty text
        ''' counts as non-numeric and gives the negative value; Nothing throws
        ''' NullReferenceException at IndexOf.
        ''' </summary>
        Protected Function GetDoubleDataValue(ByRef strData As String, Optional ByVal intAxisIndex As Integer = 0) As Double
            ' The lock is required to give some time to
            ' let object application know it is 
            ' initial create only once. Otherwise, 
            ' there will be exceptions for the application.
            Dim blnLockFlag As Boolean = False

            Try
                ' Take the shared lock
                Monitor.Enter(m_objBaseLock, blnLockFlag)

                ' ------ Initialize ------
                GetDoubleDataValue = 0

                ' ------ Execute ------
                If IsNumeric(strData) = True Then
                    GetDoubleDataValue = CDbl(strData)
                    If IsRotaryAxis(intAxisIndex) = True Then
                        Return GetDoubleDataValue
                    End If
                    GetDoubleDataValue = ConvertUnitToInch(GetDoubleDataValue)
                    ' Exit Function returns the value already stored in GetDoubleDataValue, which
                    ' is the converted one.
                    Exit Function
                End If

                If strData.IndexOf("+") >= 0 Then
                    ' Overflow value
                    Return m_dblOverflowPositiveValue
                Else
                    Return m_dblOverflowNegativeValue
                End If

            Finally
                If blnLockFlag = True Then
                    ' This thread was not lock before
                    ' Release it now
                    Monitor.Exit(m_objBaseLock)
                Else
                    ' Do nothing
                End If
            End Try

        End Function

        ' Routine to get the double data value from string variable.
        ' Parameters :
        '       strData - String variable to get the double value from.
        ' Remarks :
        '       The value is returned without unit conversion.
        '       Non numeric data returns the positive overflow value when it
        '       contains a plus sign, otherwise the negative overflow value.
        Protected Function GetDoubleDataValue_2(ByRef strData As String) As Double
            ' The lock is required to give some time to
            ' let object application know it is 
            ' initial create only once. Otherwise, 
            ' there will be exceptions for the application.
            Dim blnLockFlag As Boolean = False

            Try
                ' Take the shared lock
                Monitor.Enter(m_objBaseLock, blnLockFlag)

                ' ------ Initialize ------
                GetDoubleDataValue_2 = 0

                ' ------ Execute ------
                If IsNumeric(strData) = True Then
                    ' Return with the double value
                    Return CDbl(strData)
                End If

                ' Empty text has no '+' and gives the negative overflow value. Nothing throws
                ' NullReferenceException here.
                If strData.IndexOf("+") >= 0 Then
                    ' Overflow value
                    Return m_dblOverflowPositiveValue
                Else
                    Return m_dblOverflowNegativeValue
                End If

            Finally
                If blnLockFlag = True Then
                    ' This thread was not lock before
                    ' Release it now
                    Monitor.Exit(m_objBaseLock)
                Else
                    ' Do nothing
                End If
            End Try

        End Function

        ' Check if NC is in metric
        ' Parameters :
        '   None
        ' Return :
        '   True - NC metric system
        '   False - NC english system
        Protected Function IsNCMetricSystem() As Boolean
            Dim intValue As Integer = 0
            ' Get current value from NC
            m_objApi.GetByte(MACHINE_OPERATION_UNIT_SYSTEM_DISPLAY, 0, 0, intValue, NC_COM)
            ' Values 0 to 3 count as metric; anything above counts as inch.
            If intValue > 3 Then
                'NC is in English
                Return False
            Else
                ' Metric system
                Return True
            End If

        End Function

        ' Check for validation
        ' Parameters :
        '   dblValue - value to be checked
        '   enLimitType - Limit types
        '   strSource - method name that call this method
        ' Remarks :
        ' This routine assumes the developer will handle any specifications issue in the PBC.
        ' In other words, if method intensions is to throw exceptions based on API specs, 
        ' then PBC method (calling routine) will throw approriate exceptions based on those
        ' API specs.  This routine throws the core exceptions.
        Friend Sub IsValidRange(ByVal dblValue As Double, ByVal enLimitType As DataRangeEnum, ByVal strSource As String, Optional ByVal intAxisIndex As Integer = 0)
            ' Both limits start at 0, so a limit type matched by no case accepts only 0.
            Dim dblUpperLimit As Double
            Dim dblLowerLimit As Double = 0
            dblUpperLimit = 0

            ' Each inch limit is the metric limit divided by 25.4: 99999.999 / 25.4 = 3937.0078,
            ' 9999.9999 / 25.4 = 393.70078, 0.9999 / 25.4 ≈ 0.03936, 99.9999 / 25.4 ≈ 3.937.
            Select Case enLimitType
                Case DataRangeEnum.TOOL_OFFSET_COMMON
                    ' Check the unit value and determine the value
                    If m_blnMicronOption Then
                        If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                            ' -0.9999 - 0.9999
                            dblLowerLimit = -0.9999
                            dblUpperLimit = 0.9999
                        Else
                            ' -0.03936 - 0.03936
                            dblLowerLimit = -0.03936
                            dblUpperLimit = 0.03936
                        End If
                    Else
                        If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                            ' -0.9999 - 0.9999
                            dblLowerLimit = -0.9999
                            dblUpperLimit = 0.9999
                        Else
                            ' -0.03936 - 0.03936
                            dblLowerLimit = -0.03936
                            dblUpperLimit = 0.03936
                        End If
                    End If

                Case DataRangeEnum.TOOL_OFFSET_SPECIFIED
                    ' Check the unit value and determine the value
                    If m_blnMicronOption Then
                        If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                            ' DUNIT = ON and micron is on
                            ' -9999.9999 - 9999.9999
                            dblLowerLimit = -9999.9999
                            dblUpperLimit = 9999.9999

                        Else
                            ' DUNIT = OFF and micron is on
                            ' -393.70078 - 393.70078
                            dblLowerLimit = -393.70078
                            dblUpperLimit = 393.70078
                        End If

                        ' Special attension for rotary
                        If intAxisIndex = AxisIndexEnum.BA_Axis Then
                            ' Axis 18 overrides the unit-based limits, so rotary values are
                            ' checked against the same range in metric and inch.
                            dblLowerLimit = -99999.999
                            dblUpperLimit = 99999.999
                        End If
                    Else
                        If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                            ' DUNIT = ON and micron is off
                            ' -99999.999 - 99999.999
                            dblLowerLimit = -99999.999
                            dblUpperLimit = 99999.999
                        Else
                            ' DUNIT = OFF and micron is off
                            ' -3937.0078 - 3937.0078
                            dblLowerLimit = -3937.0078
                            dblUpperLimit = 3937.0078
                        End If
                        ' Special attension for rotary
                        If intAxisIndex = AxisIndexEnum.BA_Axis Then
                            dblLowerLimit = -99999.999
                            dblUpperLimit = 99999.999
                        End If
                    End If

                Case DataRangeEnum.TOOL_OFFSET_ABSOLUTE
                    ' Check the unit value and determine the value
                    If m_blnMicronOption Then
                        If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                            ' DUNIT = ON and micron is on
                            ' -9999.9999 - 9999.9999
                            dblLowerLimit = -9999.9999
                            dblUpperLimit = 9999.9999
                        Else
                            ' DUNIT = OFF and micron is on
                            ' -393.70078 - 393.70078
                            dblLowerLimit = -393.70078
                            dblUpperLimit = 393.70078
                        End If
                    Else
                        If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                            ' DUNIT = ON and micron is off
                            ' -99999.999 - 99999.999
                            dblLowerLimit = -99999.999
                            dblUpperLimit = 99999.999
                        Else
                            ' DUNIT = OFF and micron is off
                            ' -3937.0078 - 3937.0078
                            dblLowerLimit = -3937.0078
                            dblUpperLimit = 3937.0078
                        End If
                    End If

                ' These raw numbers are compared with the enum's numeric value. Select Case takes
                ' the first matching case, so a named member with one of these values is handled
                ' by its own earlier case.
                Case 0, 1, 2
                    ' Check the unit value and determine the value
                    If m_blnMicronOption Then
                        If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                            ' -99.9999 - 99.9999
                            dblLowerLimit = -99.9999
                            dblUpperLimit = 99.9999
                        Else
                            ' -3.937 - 3.937
                            dblLowerLimit = -3.937
                            dblUpperLimit = 3.937
                        End If
                    Else
                        If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                            ' -99.9999 - 99.9999
                            dblLowerLimit = -99.9999
                            dblUpperLimit = 99.9999
                        Else
                            ' -3.937 - 3.937
                            dblLowerLimit = -3.937
                            dblUpperLimit = 3.937
                        End If
                    End If

                Case DataRangeEnum.TOOL_POSITIVE
                    ' Check the unit value and determine the value
                    If m_blnMicronOption Then
                        If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                            ' DUNIT = ON and 45 mm = 0;MICRON Option
                            dblLowerLimit = 0
                            dblUpperLimit = 9999.9999
                        Else
                            ' DUNIT = OFF and 45 mm = 0;MICRON Option
                            dblLowerLimit = 0
                            dblUpperLimit = 393.70078
                        End If
                    Else
                        If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                            ' DUNIT = ON and 45 mm = 0; MICRON Option Off
                            dblLowerLimit = 0
                            dblUpperLimit = 99999.999
                        Else
                            ' DUNIT = OFF and 45 mm = 0; MICRON Option Off
                            dblLowerLimit = 0
                            dblUpperLimit = 3937.0078
                        End If
                    End If

                Case 3, 5
                    ' Check the unit value and determine the value
                    If m_blnMicronOption Then
                        If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                            dblLowerLimit = 0
                            dblUpperLimit = 9999.9999
                        Else
                            dblLowerLimit = 0
                            dblUpperLimit = 393.70078
                        End If
                    Else
                        If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                            dblLowerLimit = 0
                            dblUpperLimit = 99999.999
                        Else
                            dblLowerLimit = 0
                            dblUpperLimit = 3937.0078
                        End If
                    End If

                Case DataRangeEnum.TOOL_POSITIVE_NEGATIVE
                    If m_blnMicronOption Then
                        If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                            ' DUNIT = ON and micron is on
                            ' -9999.9999 - 9999.9999
                            dblLowerLimit = -9999.9999
                            dblUpperLimit = 9999.9999
                        Else
                            ' DUNIT = OFF and micron is on
                            ' -393.70078 - 393.70078
                            dblLowerLimit = -393.70078
                            dblUpperLimit = 393.70078
                        End If
                    Else
                        If m_intDataUnit = CInt(DataUnitEnum.Metric) Then
                            ' DUNIT = ON and micron is off
                            ' -99999.999 - 99999.999
                            dblLowerLimit = -99999.999
                            dblUpperLimit = 99999.999
                        Else
                            ' DUNIT = OFF and micron is off
                            ' -3937.0078 - 3937.0078
                            dblLowerLimit = -3937.0078
                            dblUpperLimit = 3937.0078
                        End If
                    End If

                    ' Special attension for rotary
                    If intAxisIndex = AxisIndexEnum.BA_Axis Then
                        dblLowerLimit = -99999.999
                        dblUpperLimit = 99999.999
                    End If

            End Select

            ' Bounds are inclusive. NaN fails both comparisons and therefore passes.
            If dblValue > dblUpperLimit Or dblValue < dblLowerLimit Then
                ' The result is an ApplicationException such as "Failed to Invalid data range: Min
                ' = -99.9999, Max = 99.9999 - <strSource>".
                ThrowAE(String.Format("Invalid data range: Min = {0}, Max = {1}", dblLowerLimit, dblUpperLimit), strSource)
            End If

        End Sub

        ' Routine to check availability of licensing file.
        ' Parameters :
        '   strFeatureName - Name of Feature such as Lorvelio.cgdataapi
        '   strFeatureVersion - Version of feature
        '   strFeatureLabel - Label of feature
        '   strLicensePath - Directory path of feature.
        ' Remarks :
        '   strFeatureLabel = "allfeatures;Read;Write"
        '   The feature name + label will make up the sku name
        Private Sub CheckLicense(ByVal strFeatureName As String, _
                                    ByVal strFeatureVersion As String, _
                                    ByVal strFeatureLabel As String, _
                                    ByVal strLicensePath As String)
            Dim strParameterBuffer As String = ""
            Dim strMessageBuffer As String = ""
            Dim strFunctionName As String = "CheckLicense"
            Dim strLogMessage As String = ""
            Dim intMessageID As Integer = 1000

            ' 'True' check license, 'False' not check license
            Dim blnLicensed As Boolean = False

            Try
                ' Setup parameter for current failure.
                strMessageBuffer = String.Format("Get feature name {0}, feature version {1} at file location {2}", strFeatureName, strFeatureVersion, strLicensePath)

                ' Check if License is Blank, if so, throw exception
                If Len(Trim(strFeatureName)) = 0 Then
                    Throw New ApplicationException("License Feature Name must not be blank.")
                End If

                ' Check if FeatureVersion is Blank 
                If Len(Trim(strFeatureVersion)) = 0 Then
                    Throw New ApplicationException("License Feature Version must not be blank.")
                End If

                ' Check out license
                m_objLicenseMgr.CheckOut(strFeatureName, strFeatureVersion, strFeatureLabel, strLicensePath)
            Catch ex As ApplicationException
                ' An ApplicationException from the blank checks or from CheckOut leaves unchanged.
                ' Everything else is wrapped in Exception with the full text.
                Throw ex
            Catch ex As Exception
                ' If any non application error exceptions are thrown during
                ' the check out of the license then throw new exception.
                Throw New Exception("Exception occurs in CheckLicense - " & ex.ToString, ex)
            Finally
            End Try
        End Sub

        Private Sub CreateLoggingService()
            Try
                ' One logger serves all instances; it is created on first use and again after
                ' ShutDown. A creation failure comes out as ApplicationException through ThrowAE.
                If m_objLogger Is Nothing Then
                    m_objLogger = New Lorvelio.ApiLog2.CApiLog(Lorvelio.ApiLog2.LoggingLevelEnum.logSet)
                    m_objLogger.LoggingLevel = Lorvelio.ApiLog2.LoggingLevelEnum.logSet
                End If
            Catch ex As Exception
                ThrowAE("Create Logging service", ex.Message)
            End Try
        End Sub

        ' Retrieve the error code from intFunctionErrorCodeId parameter passed in 
        ' Parameters :
        '       intFunctionErrorCodeId - integer value of exception id
        ' Return :
        '       Error code made of library id, class id and function error code id
        Private Function GetErrorCode(ByVal intFunctionErrorCodeId As Integer) As String
            Dim strErrorCode As String = ""

            ' The 0000 and 000 specifiers pad only numeric arguments. m_strClassId is a
            ' string and is inserted as it is, without padding.
            strErrorCode = String.Format("E{0:0000}{1:000}{2:0000}", LIBRARY_ID, m_strClassId, intFunctionErrorCodeId)
            Return strErrorCode
        End Function

        ' Retrieve the error number from error code passed in 
        ' Parameters :
        '       strErrorCode - string value of error code
        ' Return :
        '       First 12 characters of the error code
        Private Function GetErrorNumberFromErrorMessage(ByVal strErrorCode As String) As String
            Dim strErrorId As String = ""

            ' Throws ArgumentOutOfRangeException when the code is shorter than 12 characters, and
            ' NullReferenceException when it is Nothing.
            strErrorId = strErrorCode.Substring(0, 12)
            Return strErrorId

        End Function

        ' Retrieve the exception error code from intErrorCode parameter passed in 
        ' Parameters :
        '       intErrorCode - integer value of exception id
        ' Return :
        '       Error code made of library id, class id and exception error code id (offset 5000)
        Private Function GetExceptionErrorCode(ByVal intErrorCode As Integer) As String
            Dim strErrorCode As String = ""

            ' Exception codes sit 5000 above function codes, e.g. 12 becomes 5012. The two ranges
            ' stay apart only while function codes are below 5000.
            intErrorCode = intErrorCode + 5000
            strErrorCode = String.Format("E{0:0000}{1:000}{2:0000}", LIBRARY_ID, m_strClassId, intErrorCode)
            Return strErrorCode

        End Function

        ''' <summary>
        ''' Check for licensing of features for current customer
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub CheckFeatures()
            Dim strParametersBuffer As String = ""
            Dim strMessageBuffer As String = ""
            Dim strFunctionName As String = "CheckFeatures"
            Dim intMessageID As Integer = 8
            Dim strLogMessage As String = ""
            Dim blnIsError As Boolean = False
            Dim strError As String = ""
            Dim strErrorDetail As String = ""
            Dim strErrorCode As String = ""
            Dim bIsLicSuccess As Boolean = False

            Try
                ' Keep log of passed parameters
                strParametersBuffer &= "("
                strParametersBuffer &= ") - "

                ' Checking license
                strMessageBuffer = String.Format("check options in {0}", m_strLicenseFileName)

                ' Check for license file
                If IO.File.Exists(m_strLicenseFileName) = False Then
                    strError = String.Format("Cannot find license file {0}", m_strLicenseFileName)
                    Throw New ApplicationException(strError)
                End If

                ' Add function option list.
                ' Currently we only check customer level for thread functions.
                m_arMasterFunctionList.Add(False)

                ' After this the master list holds one False entry. CopyTo writes it to index 0,
                ' and the remaining slots keep False.
                bIsLicSuccess = False
            Catch ex1 As ApplicationException
                Throw ex1
            Catch ex As Exception
                ' The Finally log runs on failure as well, at logAll with blnIsError False.
                Throw New Exception(String.Format("Exception occurs in CheckFeatures - {0}", ex.ToString))
            Finally
                ' Do log message before API execute it
                LogMessage(strFunctionName, strParametersBuffer, strLogMessage, LoggingLevelEnum.logAll, blnIsError)
            End Try
        End Sub


        ' Function to detect the control type
        ' Remarks :
        '   The control type is read from the THINC registry key.
        Private Sub DetectControlType()
            Dim intControlId As Integer
            Dim strMessage As String
            Dim registryHandle As RegistryKey

            ' Reads from the current user's hive, so the detected type depends on the account
            ' running the process.
            registryHandle = Registry.CurrentUser
            Try
                ' Open THINC registery
                registryHandle = registryHandle.OpenSubKey(m_strRegistryThincApi)

                If registryHandle IsNot Nothing Then
                    ' Get ControlID from registry
                    intControlId = CInt(registryHandle.GetValue(m_strRegistryThincApiOspControl))

                    ' Get control type from registry
                    Select Case intControlId
                        ' Only these single values are mapped; any other value, including a sum of
                        ' two of them, is rejected.
                        Case 64
                            ' P300G
                            m_enControlType = ControlTypeEnum.P300G
                        Case 32
                            m_enControlType = ControlTypeEnum.P300M
                        Case 16
                            m_enControlType = ControlTypeEnum.P300SMP
                        Case 8
                            m_enControlType = ControlTypeEnum.P300L
                        Case 4
                            m_enControlType = ControlTypeEnum.P300SLP
                        Case 2
                            m_enControlType = ControlTypeEnum.P200
                        Case 1
                            m_enControlType = ControlTypeEnum.P100
                        Case Else
                            ' Throw exception
                            strMessage = String.Format("Cannot detect control type {0}", intControlId.ToString)
                            Throw New ApplicationException(strMessage)
                    End Select

                Else
                    ' Cannot locate the registry handle
                    strMessage = "Cannot detect control type"
                    Throw New ApplicationException(strMessage)
                End If

            Catch ex As Exception
                ' Throw exception
                Throw New Exception(ex.Message)
            Finally
                ' Closes the opened subkey; when OpenSubKey returned Nothing there is nothing to
                ' close. Every failure, including the ApplicationException above, leaves as a
                ' plain Exception that carries only the message.
                If registryHandle IsNot Nothing Then registryHandle.Close()
            End Try
        End Sub

        Protected Sub ShutDown()

            ' Closes the shared API and logger for every instance, not just this one. After that,
            ' logging through LogExceptionMessage, or through LogMessage at an enabled level,
            ' throws until a new instance is constructed. The licence flag is not reset, so the
            ' next construction skips the licence check.
            If m_objApi IsNot Nothing Then
                ' Release API client object
                m_objApi.Close()
                m_objApi = Nothing
            End If

            If (Not (m_objLogger Is Nothing)) Then
                m_objLogger.Dispose()
                m_objLogger = Nothing
            End If

            m_blnInitialized = False


        End Sub

        ''' <summary>
        ''' Runs under the shared lock, so error-message lookups are serialised across all
        ''' instances. It returns the text GetErrorMessage wrote into strMessageBuffer. On failure
        ''' AllExceptionHandler throws, so the Return is not reached. The Finally log runs either
        ''' way, and if it throws, its exception replaces the original.
        ''' </summary>
        Private Function GetAPIErrorMessage(ByVal nErrorCode As Int16) As String
            Dim intError As Integer
            ' The lock is required to give some time to let object application know it is 
            ' initial create only once. Otherwise, there will be exceptions for the application.
            SyncLock m_objBaseLock
                ' Declare local variable
                Dim blnLockFlag As Boolean = False
                Dim strParameterBuffer As String = ""
                Dim strFunctionName As String = ""
                Dim strMessageBuffer As String = ""
                Dim strError As String = ""

                Try
                    ' Setup parameter for current failure.
                    strParameterBuffer &= "("
                    strParameterBuffer &= String.Format("nErrorCode {0}", nErrorCode.ToString)
                    strParameterBuffer &= ") - "

                    ' [Enum].GetName returns Nothing for an undefined value, which formats as
                    ' empty text.
                    strParameterBuffer &= String.Format("Subsystem {0} - ", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    ' Get error message
                    m_objApi.GetErrorMessage(nErrorCode, strFunctionName, strMessageBuffer, intError, strError, m_nSubSystem)

                Catch ex As Exception
                    AllExceptionHandler("GetAPIErrorMessage", strParameterBuffer, ex)
                Finally
                    ' Log message before API execute it
                    LogMessage("GetAPIErrorMessage", strParameterBuffer, LoggingLevelEnum.logAll)
                End Try

                Return strMessageBuffer
            End SyncLock
        End Function

    End Class
End Namespace
