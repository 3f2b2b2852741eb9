Imports Lorvelio.CMCMDAPI.Enumerations
Imports Lorvelio.CMCMDAPI.Constants
Imports Lorvelio.CMCMDAPI.CommandAPI.Commands
Imports Lorvelio.CMCMDAPI.Exceptions

Namespace CommandAPI

    ''' <summary>
    ''' Second generation ATC
    ''' </summary>
    ''' <remarks>
    ''' Class revision history
    ''' 
    ''' 2014/03/31  Initial release
    ''' 2014/10/24  Rename from CATC_2 to CATC2 to avoid COM Illegal name
    ''' 
    ''' </remarks>
    Public Class CATC2
        Inherits CBase
        ''' <summary>
        ''' Shared by every CATC2 instance, so calls on different instances serialize against each
        ''' other as well as calls on the same one.
        ''' </summary>
        Const m_strClassName As String = "CATC2"
        ''' <summary>
        ''' Created once with the class, so every instance locks on the same object.
        ''' </summary>
        Private Shared m_objLock As Object = New Object

        ''' <summary>
        ''' Constructor of the class
        ''' </summary>
        ''' <remarks>
        ''' 2014/04/25  Initial release
        ''' </remarks>
        Public Sub New()
            'Set up instance specific data for the logging function first
            MyBase.New(modMain.CATC_2_CLASS_ID, m_strClassName)

            'Initialise variables
            Dim blnError As Boolean = False
            Dim strMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strMethod As String = "New"
            Dim strStep As String = ""
            Dim strInstance As String = ""
            Try
                'Construct method parameters
                strMessage += "("
                strMessage += ")"
                strMessage += " - "

            Catch excError As System.Exception
                blnError = True
                AllExceptionHandler(strMethod, strMessage, excError)
            Finally
                ' Runs on success and on failure, with blnError telling the two apart. The
                ' parameterless constructor leaves strLogMessage empty, so the log entry has only
                ' the method and parameter text.
                LogMessage(strMethod, strMessage, strLogMessage,
                           LoggingLevelEnum.logAll, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Constructor of the class
        ''' </summary>
        ''' <param name="strLoggingName">Key to try and pick up the configuration
        ''' information.  Pass "" to use default everthing.</param>
        ''' <remarks>
        ''' 2014/04/04  Initial release
        ''' </remarks>
        Public Sub New(ByVal strLoggingName As String)
            'Set up instance specific data for the logging function first
            MyBase.New(modMain.CATC_2_CLASS_ID, m_strClassName, strLoggingName)

            'Initialise variables
            Dim blnError As Boolean = False
            Dim strMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strMethod As String = "New"
            Dim strStep As String = ""
            Dim lngErrCode As Integer = 1010
            Dim strInstance As String = ""

            Try
                'Construct method parameters
                strMessage += "("
                strMessage += String.Format("strLoggingName {0}", strLoggingName)
                strMessage += ")"
                strMessage += " - "

                ' With strLoggingName "ATC1" this gives "New(strLoggingName ATC1) - ".
                strLogMessage = String.Format("{0}{1}", strMethod, strMessage)

            Catch excError As System.Exception
                blnError = True
                AllExceptionHandler(strMethod, strMessage, excError)
            Finally
                LogMessage(strMethod, strMessage, strLogMessage,
                           LoggingLevelEnum.logAll, blnError)
            End Try
        End Sub

        '******************************************************
        ' Method
        '******************************************************
        ''' <summary>
        ''' Register the tool to the pot
        ''' </summary>
        ''' <param name="intPotNo">Pot number</param>
        ''' <param name="intGroupNo">Group number</param>
        ''' <param name="intSerialNo">Serial number</param>
        ''' <param name="blnDummyTool">Whether the tool is a dummy tool</param>
        ''' <param name="strToolName">Tool name, 8 A-Z or 0-9 characters length</param>
        ''' <exception cref="CArgumentOutOfRangeException">Argument validation failed</exception>
        ''' <exception cref="ApiException">Low level failed</exception>
        ''' <remarks>
        ''' 2014/04/25  Initial release
        ''' </remarks>
        Public Sub RegisterToolPot(ByVal intPotNo As Integer, _
                                   ByVal intGroupNo As Integer, _
                                   ByVal intSerialNo As Integer, _
                                   Optional ByVal blnDummyTool As Boolean = False,
                                   Optional strToolName As String = "")
            'Initialise variables
            Dim blnError As Boolean = False
            Dim strMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strMethod As String = "RegisterToolPot"
            Dim strStep As String = ""
            Dim lngErrCode As Integer = 3000
            Dim strDescription As String = ""
            Dim intDummyToolFlag As Integer = 0

            Try
                ' The lock is taken inside Try, so a failure to take it is still handled and
                ' logged by this method.
                SyncLock m_objLock
                    'Construct method parameters
                    strMessage += "("
                    strMessage += String.Format("intPotNo {0}", intPotNo.ToString)
                    strMessage += ", "
                    strMessage += String.Format("intGroupNo {0}", intGroupNo.ToString)
                    strMessage += ", "
                    strMessage += String.Format("intSerialNo {0}", intSerialNo.ToString)
                    strMessage += ", "
                    strMessage += String.Format("blnDummyTool {0}", blnDummyTool.ToString)
                    strMessage += ", "
                    ' A Nothing tool name throws here, before any validation, and goes to
                    ' AllExceptionHandler rather than reaching the controller.
                    strMessage += String.Format("strToolName {0}", strToolName.ToString)
                    strMessage += ")"
                    strMessage += " - "

                    ' For pot 3, group 10, serial 1, not dummy and name "T1", this gives
                    ' "RegisterToolPot(intPotNo 3, intGroupNo 10, intSerialNo 1, blnDummyTool
                    ' False, strToolName T1) - ".
                    strLogMessage = String.Format("{0}{1}", strMethod, strMessage)

                    '-------------
                    'Validate API
                    '-------------
                    'Check feature set (feature group 1)
                    ValidateFeatureSet(FEATURE_SET.feature1, strLogMessage)

                    'Check control type
                    ValidateControlType(CONTROL_TYPE.mill, strLogMessage, _
                                        ValidateLevelEnum.SameOrHigher)

                    '------------------
                    'Validate argument 
                    '------------------
                    'Check pot number
                    If intPotNo < 1 Then
                        strDescription = String.Format("Pot number {0} is out of range.", intPotNo.ToString)
                        ThrowNE(strLogMessage, strDescription)
                    End If

                    ' Register sends flag 0 for a real tool and 1 for a dummy. UnRegisterToolPot
                    ' sends 2 through the same call.
                    If blnDummyTool = True Then
                        intDummyToolFlag = 1
                    End If

                    'Call low level layer
                    lngErrCode = m_objCommand.TidToolSet(Convert.ToInt16(intPotNo), Convert.ToInt16(intDummyToolFlag),
                                                         intGroupNo.ToString, intSerialNo.ToString,
                                                         strToolName.ToUpper)

                    'Check error status 
                    CheckErrorCode(lngErrCode, strLogMessage)
                End SyncLock
            Catch excError As System.Exception
                blnError = True
                AllExceptionHandler(strMethod, strMessage, excError)
            Finally
                LogMessage(strMethod, strMessage, strLogMessage,
                           LoggingLevelEnum.logSet, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Un-register tool from the pot
        ''' </summary>
        ''' <param name="intPotNo">Pot number</param>
        ''' <exception cref="CArgumentOutOfRangeException">Argument validation failed</exception>
        ''' <exception cref="ApiException">Low level failed</exception>
        ''' <remarks>
        ''' 2015/01/07  Initial release
        ''' </remarks>
        Public Sub UnRegisterToolPot(intPotNo As Integer,
                                     Optional intToolNo As Integer = 0,
                                     Optional blnRandomATC As Boolean = False)
            'Initialise variables
            Dim blnError As Boolean = False
            ' intToolNo is used only when blnRandomATC is True. Otherwise it is logged and then
            ' ignored.
            Dim strMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strMethod As String = "UnRegisterToolPot"
            Dim lngErrCode As Integer
            Dim strDescription As String = ""
            Dim intDummyFlag As Integer = 0
            Dim intGroupNo As Integer = 0
            Dim intSerialNo As Integer = 0
            Dim strToolName As String = ""

            Try
                SyncLock m_objLock
                    'Construct method parameters
                    strMessage += "("
                    strMessage += String.Format("intPotNo {0}", intPotNo.ToString)
                    strMessage += ", "
                    strMessage += String.Format("intToolNo {0}", intToolNo.ToString)
                    strMessage += ")"
                    strMessage += " - "

                    ' Unlike the other methods, the log text here is a readable sentence instead
                    ' of the method name plus parameter list.
                    If blnRandomATC = True Then
                        strLogMessage = String.Format("Un-register tool {0} in pot number {1}",
                                                       intToolNo.ToString, intPotNo.ToString)
                    Else
                        strLogMessage = String.Format("Un-register tool in pot number {0}",
                                                       intPotNo.ToString)
                    End If

                    '------------
                    'Validate API
                    '------------
                    'Check feature set (feature group 1)
                    ValidateFeatureSet(FEATURE_SET.feature1, strLogMessage)

                    'Check control type
                    ValidateControlType(CONTROL_TYPE.mill, strLogMessage, _
                                        ValidateLevelEnum.SameOrHigher)

                    '------------------
                    'Validate argument 
                    '------------------
                    'Check pot number
                    If intPotNo < 1 Then
                        ' The pot number is validated in both modes, including random ATC where
                        ' the tool number is the main key.
                        strDescription = String.Format("Pot number {0} is out of range.", intPotNo.ToString)
                        ThrowNE(strLogMessage, strDescription)
                    End If

                    'Call low level layer
                    intDummyFlag = 2
                    If blnRandomATC = True Then
                        ' The tool number is checked only in random ATC mode, and only after the
                        ' pot number has passed.
                        If intToolNo < 1 Then
                            strDescription = String.Format("Toolnumber {0} is out of range.", intToolNo.ToString)
                            ThrowNE(strLogMessage, strDescription)
                        End If

                        ' In random ATC mode the tool number comes first and the pot number is
                        ' passed as the last argument, matching the tool-keyed RegisterToolPot
                        ' overload.
                        lngErrCode = m_objCommand.TidToolSetRdmAtc(Convert.ToInt16(intToolNo), Convert.ToInt16(intDummyFlag),
                                                                   intGroupNo.ToString, intSerialNo.ToString,
                                                                   strToolName.ToUpper, Convert.ToInt16(intPotNo))
                    Else
                        ' CShort throws an overflow for values above 32767, the same as
                        ' Convert.ToInt16 in the random branch.
                        lngErrCode = m_objCommand.TidToolSet(CShort(intPotNo), CShort(intDummyFlag),
                                                             intGroupNo.ToString, intSerialNo.ToString,
                                                             strToolName)
                    End If

                    'Check error status 
                    CheckErrorCode(lngErrCode, strLogMessage)
                End SyncLock
            Catch excError As System.Exception
                blnError = True
                AllExceptionHandler(strMethod, strMessage, excError)
            Finally
                LogMessage(strMethod, strMessage, strLogMessage,
                           LoggingLevelEnum.logSet, blnError)
            End Try

        End Sub

        ''' <summary>
        ''' Sets the tool kind on the tool pot (heavy/ large/ ultra tool kind)
        ''' </summary>
        ''' <param name="intToolPotNo">Tool/ Pot number</param>
        ''' <param name="enToolKind">Tool kind</param>
        ''' <exception cref="CException">Could not find controller</exception>
        ''' <exception cref="ApiLevelException">Function is not supported</exception>
        ''' <exception cref="CArgumentException">Invalid tool kind specified</exception>
        ''' <exception cref="CArgumentOutOfRangeException">Tool/ Pot number is out of range</exception>
        ''' <exception cref="ApiException">Low level failed or internal error</exception>
        ''' <remarks>
        ''' 2014/04/29  Initial release
        ''' </remarks>
        Public Sub SetToolKind(ByVal intToolPotNo As Integer,
                               ByVal enToolKind As ToolKindEnum)
            'Initialise variables
            Dim blnError As Boolean = False
            Dim strMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strMethod As String = "SetToolKind"
            Dim strStep As String = ""
            Dim strDescription As String = ""
            Dim lngErrCode As Integer
            ' The raw integer is kept so that an undefined enum value can still be shown in the
            ' error text. Enum.GetName returns Nothing for such a value, which String.Format
            ' prints as empty.
            Dim enTemptoolKind As Integer = CType(enToolKind, Integer)
            Dim strToolKind As String = ""

            Try
                SyncLock m_objLock
                    'Construct method parameters
                    strMessage += "("
                    strMessage += String.Format("intToolPotNo {0}", intToolPotNo.ToString)
                    strMessage += ", "
                    strMessage += String.Format("enToolKind {0}", System.Enum.GetName(GetType(ToolKindEnum), enTemptoolKind))
                    strMessage += ")"
                    strMessage += " - "

                    strLogMessage = String.Format("{0}{1}", strMethod, strMessage)

                    '------------
                    'Validate API
                    '------------
                    'Check feature set (feature group 1)
                    ValidateFeatureSet(FEATURE_SET.feature1, strLogMessage)

                    'Check control type
                    ValidateControlType(CONTROL_TYPE.mill, strLogMessage, _
                                        ValidateLevelEnum.SameOrHigher)

                    '----------
                    'Check error
                    '----------
                    'Check tool/ pot number
                    If (intToolPotNo < 1) Then
                        strDescription = String.Format("Tool/Pot number {0} is out of range.", intToolPotNo.ToString)
                        ThrowNE(strLogMessage, strDescription)
                    End If

                    ' Kind codes sent to the controller are: None "", Heavy "M", Large "L" and
                    ' UAxisLarge "UL". None still calls the controller, with an empty code.
                    Select Case enToolKind
                        Case ToolKindEnum.None
                            strToolKind = ""
                            'Does Nothing
                        Case ToolKindEnum.Heavy
                            strToolKind = "M"
                        Case ToolKindEnum.Large
                            strToolKind = "L"
                        Case ToolKindEnum.UAxisLarge
                            strToolKind = "UL"
                        Case Else
                            ' Undefined enum values end here. Callers cannot rely on the enum type
                            ' alone to keep the value valid.
                            strDescription = String.Format("Invalid tool kind = {0}", enTemptoolKind.ToString)
                            ThrowNE(strLogMessage, strDescription)
                    End Select

                    'Call low level layer
                    lngErrCode = m_objCommand.ToolSelect(CType(intToolPotNo, Short), strToolKind)

                    'Check error status 
                    CheckErrorCode(lngErrCode, strLogMessage)
                End SyncLock
            Catch excError As System.Exception
                blnError = True
                AllExceptionHandler(strMethod, strMessage, excError)
            Finally
                LogMessage(strMethod, strMessage, strLogMessage,
                           LoggingLevelEnum.logSet, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Sets the tool life status on the tool pot
        ''' </summary>
        ''' <param name="intToolPotNo">Tool/ Pot number</param>
        ''' <param name="enToolLifeStatus">Tool life status</param>
        ''' <exception cref="CException">Could not find controller</exception>
        ''' <exception cref="ApiLevelException">Function is not supported</exception>
        ''' <exception cref="CArgumentException">Invalid tool life status specified</exception>
        ''' <exception cref="CArgumentOutOfRangeException">Tool/ Pot number is out of range</exception>
        ''' <exception cref="ApiException">Low level failed or internal error</exception>
        ''' <remarks>
        ''' 2015/11/25  Initial release
        ''' </remarks>
        Public Sub SetToolLifeStatus(ByVal intToolPotNo As Integer,
                                     ByVal enToolLifeStatus As ToolLifeStatusEnum)
            'Initialise variables
            Dim blnError As Boolean = False
            Dim strMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strMethod As String = "SetToolLifeStatus"
            Dim strStep As String = ""
            Dim lngErrCode As Integer = 3030
            Dim strDescription As String = ""
            ' Before the Select this holds the enum's own value for logging. After it, it holds
            ' the controller code.
            Dim enTempToolLifeStatus As Integer = CType(enToolLifeStatus, Integer)
            Dim sToolLifeStatus As String = ""

            Try
                SyncLock m_objLock
                    'Construct method parameters
                    strMessage += "("
                    strMessage += String.Format("intToolPotNo {0}", intToolPotNo.ToString)
                    strMessage += ", "
                    strMessage += String.Format("enToolLifeStatus {0}", System.Enum.GetName(GetType(ToolLifeStatusEnum), enTempToolLifeStatus))
                    strMessage += ")"
                    strMessage += " - "

                    strLogMessage = String.Format("{0}{1}", strMethod, strMessage)

                    '------------
                    'Validate API
                    '------------
                    'Check feature set (feature group 1)
                    ValidateFeatureSet(FEATURE_SET.feature1, strLogMessage)

                    'Check control type
                    ValidateControlType(CONTROL_TYPE.mill, strLogMessage,
                                        ValidateLevelEnum.SameOrHigher)

                    '----------
                    'Check error
                    '----------
                    'Check tool/ pot number
                    If (intToolPotNo < 1) Then
                        strDescription = String.Format("Tool/Pot number {0} is out of range.", intToolPotNo.ToString)
                        ThrowNE(strLogMessage, strDescription)
                    End If

                    ' The controller codes are fixed here as OK 0 and NG 1, independent of the
                    ' numeric values of ToolLifeStatusEnum.
                    Select Case enToolLifeStatus
                        Case ToolLifeStatusEnum.OK
                            enTempToolLifeStatus = 0
                        Case ToolLifeStatusEnum.NG
                            enTempToolLifeStatus = 1
                        Case Else
                            strDescription = String.Format("Invalid tool life status = {0}", enTempToolLifeStatus.ToString)
                            ThrowNE(strLogMessage, strDescription)
                    End Select

                    ' Convert.ToSByte only ever sees 0 or 1 here, because every other status
                    ' throws before this line.
                    lngErrCode = m_objCommand.SetManageLife(Convert.ToInt16(intToolPotNo), Convert.ToSByte(enTempToolLifeStatus))

                    'Check error status 
                    CheckErrorCode(lngErrCode, strLogMessage)
                End SyncLock
            Catch excError As System.Exception
                blnError = True
                AllExceptionHandler(strMethod, strMessage, excError)
            Finally
                LogMessage(strMethod, strMessage, strLogMessage,
                           LoggingLevelEnum.logSet, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Sets the tool carrier status on the tool pot
        ''' </summary>
        ''' <param name="intToolPotNo">Tool/ Pot number</param>
        ''' <param name="enCarrierStatus">Carrier status</param>
        ''' <exception cref="CException">Could not find controller</exception>
        ''' <exception cref="ApiLevelException">Function is not supported</exception>
        ''' <exception cref="CArgumentException">Invalid carrier status specified</exception>
        ''' <exception cref="CArgumentOutOfRangeException">Tool/ Pot number is out of range</exception>
        ''' <exception cref="ApiException">Low level failed or internal error</exception>
        ''' <remarks>
        ''' 2015/11/25  Initial release
        ''' </remarks>
        Public Sub SetToolCarrierStatus(ByVal intToolPotNo As Integer,
                                        ByVal enCarrierStatus As CarrierStatusEnum)
            'Initialise variables
            Dim blnError As Boolean = False
            Dim strMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strMethod As String = "SetToolCarrierStatus"
            Dim strStep As String = ""
            Dim lngErrCode As Integer
            Dim strDescription As String = ""
            Dim enTempCarrierStatus As Integer = CType(enCarrierStatus, Integer)
            Dim sCarrierStatus As String = ""

            Try
                SyncLock m_objLock
                    'Construct method parameters
                    strMessage += "("
                    strMessage += String.Format("intToolPotNo {0}", intToolPotNo.ToString)
                    strMessage += ", "
                    strMessage += String.Format("enCarrierStatus {0}", System.Enum.GetName(GetType(CarrierStatusEnum), enTempCarrierStatus))
                    strMessage += ")"
                    strMessage += " - "

                    strLogMessage = String.Format("{0}{1}", strMethod, strMessage)

                    '------------
                    'Validate API
                    '------------
                    'Check feature set (feature group 1)
                    ValidateFeatureSet(FEATURE_SET.feature1, strLogMessage)

                    'Check control type
                    ValidateControlType(CONTROL_TYPE.mill, strLogMessage, _
                                        ValidateLevelEnum.SameOrHigher)

                    '----------
                    'Check error
                    '----------
                    'Check tool/ pot number
                    If intToolPotNo < 1 Then
                        strDescription = String.Format("Tool/Pot number {0} is out of range.", intToolPotNo.ToString)
                        ThrowNE(strLogMessage, strDescription)
                    End If

                    ' The controller codes are fixed here as No 0, Yes 1 and COMP_Write 2,
                    ' independent of the numeric values of CarrierStatusEnum.
                    Select Case enCarrierStatus
                        Case CarrierStatusEnum.No
                            enTempCarrierStatus = 0
                        Case CarrierStatusEnum.Yes
                            enTempCarrierStatus = 1
                        Case CarrierStatusEnum.COMP_Write
                            enTempCarrierStatus = 2
                        Case Else
                            strDescription = String.Format("Invalid tool data carrier status = {0}", enTempCarrierStatus.ToString)
                            ThrowNE(strLogMessage, strDescription)
                    End Select

                    ' The carrier status is set per tool/pot number in the same way as
                    ' SetToolLifeStatus, under the same shared lock.
                    lngErrCode = m_objCommand.SetIdStatus(CType(intToolPotNo, Short), Convert.ToSByte(enTempCarrierStatus))

                    'Check error status 
                    CheckErrorCode(lngErrCode, strLogMessage)
                End SyncLock
            Catch excError As System.Exception
                blnError = True
                AllExceptionHandler(strMethod, strMessage, excError)
            Finally
                LogMessage(strMethod, strMessage, strLogMessage,
                           LoggingLevelEnum.logSet, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Register the tool to the pot
        ''' </summary>
        ''' <param name="intToolNo">Tool number</param>
        ''' <param name="intPotNo">Pot number</param>
        ''' <param name="intGroupNo">Group number</param>
        ''' <param name="intSerialNo">Serial number</param>
        ''' <param name="blnDummyTool">Whether the tool is a dummy tool</param>
        ''' <param name="strToolName">Tool name, 8 A-Z or 0-9 characters length</param>
        ''' <exception cref="CArgumentOutOfRangeException">Argument validation failed</exception>
        ''' <exception cref="ApiException">Low level failed</exception>
        ''' <remarks>
        ''' 2014/04/25  Initial release
        ''' </remarks>
        Public Sub RegisterToolPot(ByVal intToolNo As Integer,
                                   ByVal intPotNo As Integer, _
                                   ByVal intGroupNo As Integer, _
                                   ByVal intSerialNo As Integer, _
                                   Optional ByVal blnDummyTool As Boolean = False,
                                   Optional strToolName As String = "")
            'Initialise variables
            Dim blnError As Boolean = False
            ' Four integer arguments select this tool-keyed overload. Three integers, optionally
            ' followed by a Boolean, select the pot-keyed one.
            Dim strMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strMethod As String = "RegisterToolPot"
            Dim strStep As String = ""
            Dim lngErrCode As Integer
            Dim strDescription As String = ""
            Dim intDummyToolFlag As Integer = 0

            Try
                SyncLock m_objLock
                    'Construct method parameters
                    strMessage += "("
                    strMessage += String.Format("intToolNo {0}", intToolNo.ToString)
                    strMessage += ", "
                    strMessage += String.Format("intPotNo {0}", intPotNo.ToString)
                    strMessage += ", "
                    strMessage += String.Format("intGroupNo {0}", intGroupNo.ToString)
                    strMessage += ", "
                    strMessage += String.Format("intSerialNo {0}", intSerialNo.ToString)
                    strMessage += ", "
                    strMessage += String.Format("blnDummyTool {0}", blnDummyTool.ToString)
                    strMessage += ", "
                    strMessage += String.Format("strToolName {0}", strToolName.ToString)
                    strMessage += ")"
                    strMessage += " - "

                    strLogMessage = String.Format("{0}{1}", strMethod, strMessage)

                    '-------------
                    'Validate API
                    '-------------
                    'Check feature set (feature group 1)
                    ValidateFeatureSet(FEATURE_SET.feature1, strLogMessage)

                    'Check control type
                    ValidateControlType(CONTROL_TYPE.mill, strLogMessage, _
                                        ValidateLevelEnum.SameOrHigher)

                    '------------------
                    'Validate argument 
                    '------------------
                    'Check pot number
                    If intPotNo < 1 Or intToolNo < 1 Then
                        strDescription = String.Format("Tool number {0} / Pot number {1} is out of range.", intToolNo.ToString, intPotNo.ToString)
                        ThrowNE(strLogMessage, strDescription)
                    End If

                    If blnDummyTool = True Then
                        ' As in the pot-keyed overload, 0 means a real tool and 1 a dummy. Flag 2
                        ' is reserved for the un-register path.
                        intDummyToolFlag = 1
                    End If

                    'Call low level layer
                    lngErrCode = m_objCommand.TidToolSetRdmAtc(Convert.ToInt16(intToolNo), Convert.ToInt16(intDummyToolFlag),
                                                               intGroupNo.ToString, intSerialNo.ToString,
                                                               strToolName.ToUpper, Convert.ToInt16(intPotNo))

                    'Check error status 
                    CheckErrorCode(lngErrCode, strLogMessage)
                End SyncLock
            Catch excError As System.Exception
                blnError = True
                AllExceptionHandler(strMethod, strMessage, excError)
            Finally
                LogMessage(strMethod, strMessage, strLogMessage,
                           LoggingLevelEnum.logSet, blnError)
            End Try
        End Sub
    End Class
End Namespace
