Imports Lorvelio.CMCMDAPI.Enumerations

Namespace CommandAPI

''*************************************************************************************************
''' <summary>
'''  Class that handles ATC (automatic tool changer).
''' </summary>
''' <remarks></remarks>
''*************************************************************************************************
Public Class CATC
    Inherits CBase

    Private Const m_strClassName As String = "CATC"

    ''' <summary>
    ''' This is the library version. This can be used for debugging 
    ''' so you know what version the end user has in a log file. Any public changes
    ''' should increment the library version.
    ''' </summary>
    ''' <remarks></remarks>
    Private Const m_intLibraryVersion As Long = 1


    Private m_intMaxToolNumber As Integer = 999
    Private m_intMaxPotNumber As Integer = 320

    ''' <summary>
    ''' 21 entries, indexes 0 to 20. Each entry is looked up by the integer value of
    ''' ToolAttributeEnum, so this order must match the enum. Reordering it changes the letters that
    ''' are sent to the legacy control.
    ''' </summary>
    Private m_arToolAttributes(20) As String
    ''' <summary>
    ''' This lock is Shared, so calls from all CATC instances serialise on the same object. It is
    ''' created once with the class, so it exists before any method locks on it.
    ''' </summary>
    Private Shared m_objLock As Object = New Object

    ''' <summary>
    ''' Read only by SetActualTool. When True, it sends newer controls through the legacy string
    ''' path instead of AttachActualTool/DetachActualTool.
    ''' </summary>
    Private m_bln8DigitsToolID As Boolean = False

    '
    ' The implementation of this class has moved between the 700 and M sources.
    ' Some differences will be evidenced here as a result.
    ' The CATC class is implemented very differently between CMTC on 700 and M.

    ''' <summary>
    ''' Default constructor. Passes its class id to the base constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The base constructor runs before Init, so the logging used in Init already has its class
        ' id and name.
        MyBase.New(CATC_CLASS_ID, m_strClassName)
        Init()
    End Sub

    ''' <summary>
    ''' 2nd constructor. Passes its class id and logging name to the base constructor.
    ''' </summary>
    ''' <param name="strLoggingName"></param>
    Public Sub New(ByVal strLoggingName As String)
        ' The logging name reaches both the base class and Init, which records it in the logged
        ' parameters.
        MyBase.New(CATC_CLASS_ID, m_strClassName, strLoggingName)
        Init(strLoggingName)
    End Sub


    ''' <summary>
    ''' Shared method used by both constructors.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init(Optional ByVal strLoggingName As String = "")

        Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logAll
        ' Both constructors log under "New", whichever overload was called.
        Const strMyName As String = "New"

        Dim strFunctionParameters As String = ""
        Dim strFunctionBeingEntered As String = ""
        Dim strFunctionBeingExited As String = strMyName
        Dim strExceptionMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        Try

            strFunctionParameters &= "("
            strFunctionParameters &= String.Format("strLoggingName {0}", strLoggingName)
            strFunctionParameters &= ") - "
            strFunctionBeingExited = String.Format("{0}{1}", strMyName, strFunctionParameters)

            ' set values that are not dependent on user inputs

            m_arToolAttributes(0) = ""    'none
            ' Legacy attribute letters are appended after the tool ID and a comma. For example,
            ' tool 12 with attribute index 3 is sent as "012,PM".
            m_arToolAttributes(1) = "M"     'heavy
            m_arToolAttributes(2) = "P"     'planar
            m_arToolAttributes(3) = "PM"    'planar heavy
            m_arToolAttributes(4) = "A"     'attach
            m_arToolAttributes(5) = "AM"    'attach heavy
            m_arToolAttributes(6) = "U"     'u axis
            m_arToolAttributes(7) = "UM"    'u axis heavy
            m_arToolAttributes(8) = "N"     'n planar
            m_arToolAttributes(9) = "B"     'u planar
            m_arToolAttributes(10) = "L"   'lid
            m_arToolAttributes(11) = "LM"   'lid heavy
            m_arToolAttributes(12) = "PL"   'planar lid
            m_arToolAttributes(13) = "PLM"   'planar lid heavy
            m_arToolAttributes(14) = "AL"   'attach lid
            m_arToolAttributes(15) = "ALM"   'attach lid heavy
            m_arToolAttributes(16) = "UL"   'u axis lid
            m_arToolAttributes(17) = "ULM"   'u axis heavy lid
            m_arToolAttributes(18) = "NL"   'n planar lid
            m_arToolAttributes(19) = "BL"   'u planar lid
            m_arToolAttributes(20) = "D"    'dummy

        Catch objException As Exception
            blnExceptionCaught = True
            AllExceptionHandler(strMyName, strFunctionParameters, objException)

        Finally
            ' The exit is logged on every path; blnExceptionCaught marks entries that came through
            ' the Catch.
            LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
        End Try
    End Sub

#Region "UnRegister Methods"
    ''' <summary>
    ''' This method unregisters tools from pots. 
    ''' </summary>
    ''' <param name="intPotNo">desired pot number to be unregistered</param>
    ''' <remarks>
    ''' The pot number should exist before calling this method.
    ''' </remarks>
    Public Sub UnRegisterToolPot(ByVal intPotNo As Integer)

        Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
        Const strMyName As String = "UnRegisterToolPot"

        Dim strFunctionParameters As String = ""
        Dim strFunctionBeingExited As String = strMyName
        Dim intErrorCode As Integer
        Dim strExceptionMessage As String = ""
        Dim blnExceptionCaught As Boolean = False


        ' "*" is sent in place of a tool ID. The other legacy paths send the same marker for tool
        ' 0 or pot 0.
        Dim strTool As String = "*"

        Try

            SyncLock m_objLock

                strFunctionParameters &= "("
                strFunctionParameters &= String.Format("intPotNo {0}", intPotNo.ToString)
                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}{1}", strMyName, strFunctionParameters)

                ' Pot 0 is refused because the legacy index is intPotNo - 1, and that index would
                ' then be -1.
                If intPotNo < 1 Then
                    strExceptionMessage = String.Format("Pot number {0} is out of range.", intPotNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If

                ' This relies on the order of ControlTypesEnum: any value above LathePath is
                ' treated as a newer control and goes through the attach/detach calls. LathePath
                ' and below take the legacy EachTolDataSet path.
                If (Me.GetControlType() > ControlTypesEnum.LathePath) Then

                    ' The newer path only needs the pot number. Whatever tool is in that pot is
                    ' detached, not deleted.
                    DetachTool(intPotNo)

                Else

                    'legacy CNC
                    intErrorCode = m_objCommand.EachTolDataSet(strTool, GetATCType(), intPotNo - 1)
                    CheckErrorCode(intErrorCode, strFunctionBeingExited)

                End If

            End SyncLock

        Catch objException As Exception
            blnExceptionCaught = True
            AllExceptionHandler(strMyName, strFunctionParameters, objException)

        Finally
            ' This runs on every exit, including when the pot check threw before anything was
            ' locked.
            UnlockApI()
            LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' This method registers tools to pots. 
    ''' </summary>
    ''' <param name="intPotNo">desired pot number to register</param>
    ''' <param name="intToolNo">tool to registered to the pot</param>
    ''' <remarks>
    ''' The pot number should exist before calling this method.
    ''' </remarks>
    Public Sub RegisterToolPot(ByVal intPotNo As Integer, ByVal intToolNo As Integer)

        Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
        Const strMyName As String = "RegisterToolPot"
        Const intNormalFSRtoolID As Integer = 3020
        Dim strFunctionParameters As String = ""
        Dim strFunctionBeingEntered As String = ""
        Dim strFunctionBeingExited As String = strMyName
        Dim intErrorCode As Integer
        Dim strExceptionMessage As String = ""
        Dim blnExceptionCaught As Boolean = False
        ' m_objLock is held while RegisterTool takes m_objBaseLock, so the lock order is m_objLock
        ' first, then m_objBaseLock. Any new code that needs both locks must take them in the same
        ' order.
        SyncLock m_objLock

            Dim strEachTolData As String
            Dim strTool As String
            Dim strDrum As String = "*"


            Dim strToolID As String = "000" '3-digit

            Try

                strFunctionParameters &= "("
                strFunctionParameters &= String.Format("intPotNo {0}", intPotNo.ToString)
                strFunctionParameters &= ", "
                strFunctionParameters &= String.Format("intToolNo {0}", intToolNo.ToString)
                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}{1}", strMyName, strFunctionParameters)


                If intPotNo < 1 Then
                    strExceptionMessage = String.Format("Pot number {0} is out of range.", intPotNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If

                ' Tool IDs are limited to at most eight digits. The legacy "000" format pads to a
                ' minimum of three digits: 5 becomes "005", and 1234 stays "1234".
                If intToolNo < 1 Or intToolNo > 99999999 Then
                    strExceptionMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If


                If (Me.GetControlType() > ControlTypesEnum.LathePath) Then
                    ' The newer path registers and attaches in one call, using Normal kinds, no
                    ' through coolant, speed 0 and automatic attachment.
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.Normal, DiameterKindEnum.Normal, WeightKindEnum.Normal, HeightKindEnum.Normal, False, 0, False)
                Else
                    ' Legacy
                    '3-DIGIT TOOL_ID 
                    '000 - 999
                    strTool = Format(intToolNo, strToolID)

                    ' With the pointer empty, the data ends in a comma. For example, tool 5 is
                    ' sent as "005,".
                    Dim strPointer As String = ""
                    strEachTolData = strTool & "," & strPointer

                    ' Legacy pots are zero-based, so pot 1 goes out as index 0. CShort raises
                    ' OverflowException for pots above 32768, and that exception is caught below.
                    intErrorCode = m_objCommand.EachTolDataSet(strEachTolData.ToUpper, GetATCType(), CShort(intPotNo - 1))
                    CheckErrorCode(intErrorCode, strFunctionBeingExited)
                End If

            Catch objException As Exception
                blnExceptionCaught = True
                AllExceptionHandler(strMyName, strFunctionParameters, objException)

            Finally

                UnlockApI()
                LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)

            End Try

        End SyncLock
    End Sub

    ''' <summary>
    ''' This method registers tools to pots. 
    ''' </summary>
    ''' <param name="intPotNo">desired pot number to register</param>
    ''' <param name="intToolNo">tool to registered to the pot</param>
    ''' <param name="enToolAttribute">Tool attribute required for this tool.</param>
    ''' <remarks>
    ''' The pot number should exist before calling this method.
    ''' </remarks>
    Public Sub RegisterToolPot(ByVal intPotNo As Integer, ByVal intToolNo As Integer, ByVal enToolAttribute As Enumerations.ToolAttributeEnum)

        Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
        Const strMyName As String = "RegisterToolPot"
        Const intNormalFSRtoolID As Integer = 3030
        Dim strFunctionParameters As String = ""
        Dim strFunctionBeingEntered As String = ""
        Dim strFunctionBeingExited As String = strMyName
        Dim intErrorCode As Integer
        Dim strExceptionMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        Dim strToolAttribute As String
        Dim strTool As String
        Dim strEachTolData As String

        Dim strToolID As String = "000" '3-digit
        Dim strDrum As String = "*"
        ' The integer value of the enum is used directly as the index into m_arToolAttributes.
        Dim intToolAttribute As Integer = enToolAttribute

        '
        ' We seem to have two dubs of this API implemented in different ways on CNC and M.
        '

        If (Me.GetControlType() > ControlTypesEnum.LathePath) Then

            ' Each attribute is split into the four kind arguments of RegisterTool. This branch
            ' runs outside the Try and outside m_objLock; only the locking and error handling
            ' inside RegisterTool apply to it.
            Select Case enToolAttribute
                Case ToolAttributeEnum.AttachmentHeavyTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.AttachmentTool, DiameterKindEnum.None, WeightKindEnum.HeavyTool, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.AttachmentTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.AttachmentTool, DiameterKindEnum.None, WeightKindEnum.None, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.HeavyTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.None, DiameterKindEnum.None, WeightKindEnum.HeavyTool, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.LargeDiameterAttachHeavyTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.AttachmentTool, DiameterKindEnum.LargeDiameterTool, WeightKindEnum.HeavyTool, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.LargeDiameterAttachTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.AttachmentTool, DiameterKindEnum.LargeDiameterTool, WeightKindEnum.None, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.LargeDiameterHeavyTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.None, DiameterKindEnum.LargeDiameterTool, WeightKindEnum.HeavyTool, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.LargeDiameterManualAttachTool
                    ' The last argument True sends intAttachKind 2, the manual attachment type.
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.None, DiameterKindEnum.LargeDiameterTool, WeightKindEnum.None, HeightKindEnum.None, False, 0, True)
                Case ToolAttributeEnum.LargeDiameterPlanarHeavyTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.NonIndexingTool, DiameterKindEnum.LargeDiameterTool, WeightKindEnum.HeavyTool, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.LargeDiameterPlanarTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.NonIndexingTool, DiameterKindEnum.LargeDiameterTool, WeightKindEnum.None, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.LargeDiameterTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.None, DiameterKindEnum.LargeDiameterTool, WeightKindEnum.None, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.LargeDiameterToolWithLid
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.ToolWithLid, DiameterKindEnum.LargeDiameterTool, WeightKindEnum.None, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.LargeDiameterUAxisHeavyTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.UAxisTool, DiameterKindEnum.LargeDiameterTool, WeightKindEnum.HeavyTool, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.LargeDiameterUAxisTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.UAxisTool, DiameterKindEnum.LargeDiameterTool, WeightKindEnum.None, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.ManualAttachTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.None, DiameterKindEnum.None, WeightKindEnum.None, HeightKindEnum.None, False, 0, True)
                Case ToolAttributeEnum.None
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.None, DiameterKindEnum.None, WeightKindEnum.None, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.PlanarHeavyTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.NonIndexingTool, DiameterKindEnum.None, WeightKindEnum.HeavyTool, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.PlanarTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.NonIndexingTool, DiameterKindEnum.None, WeightKindEnum.None, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.ToolWithLid
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.ToolWithLid, DiameterKindEnum.None, WeightKindEnum.None, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.UAxisHeavyTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.UAxisTool, DiameterKindEnum.None, WeightKindEnum.HeavyTool, HeightKindEnum.None, False, 0, False)
                Case ToolAttributeEnum.UAxisTool
                    RegisterTool(intToolNo, intPotNo, ToolKind2Enum.UAxisTool, DiameterKindEnum.None, WeightKindEnum.None, HeightKindEnum.None, False, 0, False)
                ' DummyTool has no case in this Select, so on newer controls it lands here and
                ' raises NotSupportedException.
                Case Else
                    Throw New NotSupportedException(enToolAttribute.ToString & " not handled in CATC.RegisterToolPot")
            End Select
        Else

            '
            ' Legacy CNC.
            '
            Try

                SyncLock m_objLock

                    strFunctionParameters &= "("
                    strFunctionParameters &= String.Format("intPotNo {0}", intPotNo.ToString)
                    strFunctionParameters &= ", "
                    strFunctionParameters &= String.Format("intToolNo {0}", intToolNo.ToString)
                    strFunctionParameters &= ", "
                    strFunctionParameters &= String.Format("enToolAttribute {0}", System.Enum.GetName(GetType(ToolAttributeEnum), intToolAttribute))
                    strFunctionParameters &= ") - "
                    strFunctionBeingExited = String.Format("{0}{1}", strMyName, strFunctionParameters)

                    ValidateControlType(ControlTypesEnum.LathePath, strFunctionBeingExited, ValidateLevelEnum.SameOrLower)

                    If intPotNo < 1 Then
                        strExceptionMessage = String.Format("Pot number {0} is out of range.", intPotNo.ToString)
                        ThrowNE(strFunctionBeingExited, strExceptionMessage)
                    End If
                    If intToolNo < 1 Then
                        strExceptionMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                        ThrowNE(strFunctionBeingExited, strExceptionMessage)
                    End If

                    ' A dummy tool is sent as "D" alone, with no tool number and no comma.
                    If enToolAttribute = ToolAttributeEnum.DummyTool Then
                        strEachTolData = "D"
                    Else
                        ' This guards only the top of the table. Any value of 21 or more is
                        ' rejected before it can index past the end.
                        If intToolAttribute < m_arToolAttributes.Length Then
                            strTool = Format(intToolNo, strToolID)
                            ' For tool 5 with attribute index 1, this builds "005,M".
                            strToolAttribute = Format(m_arToolAttributes(intToolAttribute))
                            strEachTolData = strTool & "," & strToolAttribute

                        Else
                            strExceptionMessage = String.Format("Invalid tool attritue = {0}", intToolAttribute.ToString)
                            ThrowNE(strFunctionBeingExited, strExceptionMessage)
                        End If
                    End If

                    ' The pot index is intPotNo - 1, as in the other legacy calls. The ToUpper
                    ' call leaves the digits and the uppercase table letters unchanged.
                    intErrorCode = m_objCommand.EachTolDataSet(strEachTolData.ToUpper, GetATCType(), CShort(intPotNo - 1))
                    CheckErrorCode(intErrorCode, strFunctionBeingExited)

                End SyncLock

            Catch objException As Exception
                blnExceptionCaught = True
                AllExceptionHandler(strMyName, strFunctionParameters, objException)

            Finally

                LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' This method particularly works for 3-phase rotary.
    ''' </summary>
    ''' <param name="intToolNo">desired tool number to be set as actual.</param>
    ''' <param name="enToolAttribute">Tool attribute required for this tool.</param>
    ''' <remarks></remarks>
    Public Sub SetActualTool(ByVal intToolNo As Integer, Optional ByVal enToolAttribute As Enumerations.ToolAttributeEnum = ToolAttributeEnum.None)

        Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
        Const strMyName As String = "SetActualTool"
        Const intNormalFSRtoolID As Integer = 3040
        Dim strFunctionParameters As String = ""
        Dim strFunctionBeingEntered As String = ""
        Dim strFunctionBeingExited As String = strMyName
        Dim intErrorCode As Integer
        Dim strExceptionMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        Dim strToolAttribute As String
        Dim strTool As String

        Dim strToolID As String = "000" '3-digit

        Dim intToolAttribute As Integer = enToolAttribute

        SyncLock m_objLock
            Try
                strFunctionParameters &= "("
                strFunctionParameters &= String.Format("intToolNo {0}", intToolNo.ToString)
                strFunctionParameters &= ", "
                strFunctionParameters &= String.Format("enToolAttribute {0}", System.Enum.GetName(GetType(ToolAttributeEnum), intToolAttribute))

                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}{1}", strMyName, strFunctionParameters)

                ' 0 is accepted here and means "no tool": it detaches the actual tool on newer
                ' controls, or sends "*" on legacy controls.
                If intToolNo < 0 Or intToolNo > 99999999 Then
                    strExceptionMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If

                ' Both conditions must hold. When m_bln8DigitsToolID is True, newer controls also
                ' use the legacy CrntTolDataSet path.
                If (Me.GetControlType() > ControlTypesEnum.LathePath) And (m_bln8DigitsToolID = False) Then    'Next for OSP

                    If intToolNo = 0 Then
                        DetachActualTool()

                    Else
                        AttachActualTool(intToolNo)

                    End If

                Else
                    ' Only RandomMemory ATC types carry the attribute letters. Other types get the
                    ' bare tool number with no padding, so 5 is sent as "5".
                    If GetATCType() = ATCTypesEnum.RandomMemory Then
                        If intToolNo = 0 Then
                            strTool = "*"
                        ElseIf enToolAttribute = ToolAttributeEnum.DummyTool Then
                            strTool = "D"
                        ElseIf intToolAttribute < m_arToolAttributes.Length Then
                            strTool = Format(intToolNo, strToolID)
                            strToolAttribute = Format(m_arToolAttributes(intToolAttribute))
                            strTool = strTool & "," & strToolAttribute

                        Else
                            strExceptionMessage = String.Format("Invalid tool attritue = {0}", intToolAttribute.ToString)
                            ThrowNE(strFunctionBeingExited, strExceptionMessage)
                        End If
                    Else
                        If intToolNo = 0 Then
                            strTool = "*"
                        Else
                            strTool = intToolNo.ToString
                        End If
                    End If

                    ' The ATC type is sent as Short together with the tool string.
                    intErrorCode = m_objCommand.CrntTolDataSet(strTool.ToUpper, CShort(GetATCType()))
                    CheckErrorCode(intErrorCode, strFunctionBeingExited)
                End If
            Catch objException As Exception
                blnExceptionCaught = True
                AllExceptionHandler(strMyName, strFunctionParameters, objException)

            Finally
                LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' This method particularly works for 3-phase rotary.
    ''' </summary>
    ''' <param name="intToolNo">desired tool number to be set as next.</param>
    ''' <remarks></remarks>
    Public Sub SetNextTool(ByVal intToolNo As Integer)

        Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
        Const strMyName As String = "SetNextTool"
        Dim strFunctionParameters As String = ""
        Dim strFunctionBeingEntered As String = ""
        Dim strFunctionBeingExited As String = strMyName
        Dim intErrorCode As Integer
        Dim strExceptionMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        SyncLock m_objLock

            Dim strTool As String

            Dim strToolID As String = "000" '3-digit

            Try

                strFunctionParameters &= "("
                strFunctionParameters &= String.Format("intToolNo {0}", intToolNo.ToString)
                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}{1}", strMyName, strFunctionParameters)


                ' 0 is allowed here; on the legacy path it is sent as "*".
                If intToolNo < 0 Then
                    strExceptionMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If


                If (Me.GetControlType() > ControlTypesEnum.LathePath) Then      'next for OSP

                    AttachNextTool(intToolNo)
                    ' Exit Try still runs the Finally block, so the call is logged. The legacy
                    ' call below is skipped.
                    Exit Try

                Else
                    If intToolNo = 0 Then
                        strTool = "*"
                    Else
                        strTool = intToolNo.ToString
                    End If
                    ' Tool 0 is sent as "*"; any other number is sent unpadded.
                    intErrorCode = m_objCommand.NxTolDataSet(strTool.ToUpper, CShort(GetATCType())) '7/26 can't use setDataToolNxt
                    CheckErrorCode(intErrorCode, strFunctionBeingExited)
                End If

            Catch objException As Exception
                blnExceptionCaught = True
                AllExceptionHandler(strMyName, strFunctionParameters, objException)

            Finally
                LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' This method particularly works for turret area.
    ''' </summary>
    ''' <param name="intPotNo">desired pot number to be set as the return.</param>
    ''' <remarks></remarks>
    Public Sub SetReturnPot(ByVal intPotNo As Integer)

        Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
        Const strMyName As String = "SetReturnPot"
        Dim strFunctionParameters As String = ""
        Dim strFunctionBeingExited As String = strMyName
        Dim intErrorCode As Integer
        Dim strExceptionMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        Dim strPot As String      'like pot.
        Dim strTurret As String = "000"
        Dim strEachTolData As String = ""

        Try

            SyncLock m_objLock

                strFunctionParameters &= "("
                strFunctionParameters &= String.Format("intPotNo {0}", intPotNo.ToString)
                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}{1}", strMyName, strFunctionParameters)
                ' Legacy controls only. Controls above LathePath are rejected here.
                ValidateControlType(ControlTypesEnum.LathePath, strFunctionBeingExited, ValidateLevelEnum.SameOrLower)


                ' Fixed Address ATC types are rejected before the pot number is checked, so no pot
                ' value is accepted for them.
                If (GetATCType() = ATCTypesEnum.FixedAddress) Then
                    strExceptionMessage = String.Format("This method cannot support for Fixed Address ATC Type", intPotNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If

                If intPotNo < 0 Then
                    strExceptionMessage = String.Format("Pot number {0} is out of range.", intPotNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If

                ' Pot 0 is sent as "*".
                If intPotNo = 0 Then
                    strPot = "*"
                Else
                    strPot = intPotNo.ToString
                End If

                intErrorCode = m_objCommand.PotDataSet(strPot.ToUpper, CShort(GetATCType()))

                CheckErrorCode(intErrorCode, strFunctionBeingExited)

            End SyncLock

        Catch objException As Exception
            blnExceptionCaught = True
            AllExceptionHandler(strMyName, strFunctionParameters, objException)

        Finally
            LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
        End Try
    End Sub

    ''' <summary>
    ''' This method particularly works for 3phase rotary.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CancelTool()

        Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
        Const strMyName As String = "CancelTool"
        Dim strFunctionParameters As String = ""
        Dim strFunctionBeingExited As String = strMyName
        Dim intErrorCode As Integer
        Dim blnExceptionCaught As Boolean = False

        Dim strTurret As String = "  "

        SyncLock m_objLock

            Try

                strFunctionParameters &= "("
                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}{1}", strMyName, strFunctionParameters)
                ' Legacy controls only. The cancel takes no tool or pot, just the ATC type.
                ValidateControlType(ControlTypesEnum.LathePath, strFunctionBeingExited, ValidateLevelEnum.SameOrLower)

                intErrorCode = m_objCommand.ToolCancel(CShort(GetATCType()))
                CheckErrorCode(intErrorCode, strFunctionBeingExited)

            Catch objException As Exception
                blnExceptionCaught = True
                AllExceptionHandler(strMyName, strFunctionParameters, objException)

            Finally
                LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
            End Try

        End SyncLock
    End Sub

#Region "Delete Methods"

    ''' <summary>
    ''' This method deletes tools
    ''' </summary>
    ''' <param name="intToolNo">desired tool number to be deleted</param>
    ''' <remarks>
    ''' The tool should be removed from its pot before calling this method.
    ''' <example>
    ''' A sample for deleting a tool:
    ''' <code>
    ''' 
    ''' Sub DeleteToolSample()
    '''     Try
    '''         Dim objApiSession As Lorvelio.CMCMDAPI.CSession
    ''' 
    '''         ' set up objApiSession
    '''         ' register a tool
    '''         
    '''         'detach the tool before deleting it
    '''         Dim intPotNo As Integer = 0
    '''         Dim intToolNo As Integer = 5
    '''         Dim intPotNoToUnregister As Integer = 5
    ''' 
    '''         'detaching tool
    '''         objApiSession.Atc.AttachTool(intToolNo, intPotNo) 
    ''' 
    '''         'deleting tool
    '''         objApiSession.ATC.DeleteTool(intToolNo)
    ''' 
    '''     Catch ex as Exception
    '''         
    '''         'exception logic goes here
    ''' 
    '''     End try
    ''' End Sub
    ''' 
    '''</code>
    ''' </example>
    ''' </remarks>
    Public Sub DeleteTool(ByVal intToolNo As Integer)
        ' Only m_objBaseLock is taken here. Callers that also hold m_objLock, such as
        ' RegisterToolPot and SetActualTool, acquire it before calling in.
        SyncLock m_objBaseLock
            Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
            ' The reflected method text is used as the log name, so the log shows the full method
            ' signature.
            Dim strMyName As String = Reflection.MethodBase.GetCurrentMethod.ToString
            Dim strFunctionParameters As String = ""
            Dim strFunctionBeingExited As String = strMyName
            Dim intErrorCode As Integer
            Dim strExceptionMessage As String = ""
            Dim blnExceptionCaught As Boolean = False

            Try
                strFunctionParameters &= "("
                strFunctionParameters &= String.Format("intToolNo {0}", intToolNo.ToString)
                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}-{1}", strMyName, strFunctionParameters)
                ' MachiningCenter or higher only. The remarks require the tool to be detached from
                ' its pot before it is deleted.
                ValidateControlType(ControlTypesEnum.MachiningCenter, strFunctionBeingExited, ValidateLevelEnum.SameOrHigher)

                If intToolNo < 1 Or intToolNo > 99999999 Then
                    strExceptionMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If

                ' Validation happens before LockApi, so a call that is rejected by its arguments
                ' never takes the API lock.
                intErrorCode = m_objFCommand.LockApi()
                CheckErrorCode2(intErrorCode, strFunctionBeingExited)

                intErrorCode = m_objFCommand.DeleteTool(intToolNo)
                CheckErrorCode2(intErrorCode, strFunctionBeingExited)

            Catch objException As Exception
                blnExceptionCaught = True
                AllExceptionHandler(strMyName, strFunctionParameters, objException)

            Finally
                UnLockApI()
                LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
            End Try
        End SyncLock
    End Sub

#End Region

#Region "Register Methods"

    ''' <summary>
    '''    This method supports for both FMC and CNC.
    '''    Will register the specified tool with the input definitions. If the pot number is 
    '''    defined, it will attach the tool to the specified pot. This method is used to 
    '''    register and install a tool in a  single function.
    ''' </summary>
    ''' <param name="intToolNo">desired tool number to be registered.</param>
    ''' <param name="intPotNo">desired pot number to attach the tool to.</param>
    ''' <param name="enToolKind">FMC - tool physical aspect type information.
    '''    CNC - tool-related information associated with Machine Operation Panel 
    '''          in the circular ATC format.</param>
    ''' <param name="enDiameterKind">FMC - Stores information for the tool pot Required Tool Diameter.
    ''' CNC - No support for this Tool Condition, it will have no effect.
    ''' enWeightKind and intMaxToolSpeed are Not applicable when using the unified 3-Digit Addressing mode.
    ''' If value is 0 then no -attachment### is output.</param>
    ''' <param name="enWeightKind">FMC - Stores information for the tool weight.
    ''' CNC - No support for this Tool Condition, it will have no effect.</param>
    ''' <param name="enHeightKind">FMC - Stores information for the tool height.
    ''' CNC - No support for this Tool Condition, it will have no effect.</param>
    ''' <remarks>
    ''' intToolNo should be the same number as the intPotNo for ATC fixed nomenclature.
    ''' <example>
    ''' A sample for registering a tool:
    ''' <code>
    ''' Sub RegisterTool()
    '''      Try
    '''          Dim objApiSession As Lorvelio.CMCMDAPI.CSession
    '''      
    '''          ' set up objApiSession
    '''      
    '''          Dim intToolNo As Integer = 5
    '''          Const intPotNo As Integer = 5
    '''          Const enToolKind As ToolKind2Enum = 3
    '''          ' 3 = 10 inches to 30 inches
    '''          Const enDiameterKind As DiameterKindEnum = 3
    '''          ' 5 = 700 pounds and above
    '''          Const enWeightKind As WeightKindEnum = 5
    '''          ' 4 = 30 inches to 40 inches tall
    '''          Const enHeightKind As HeightKindEnum = 4
    ''' 
    '''          'this method only registers the tool - next step it to attach the tool
    '''          objApiSession.ATC.RegisterTool(intToolNo, 0, enToolKind, enDiameterKind, enWeightKind, enHeightKind)
    '''          
    '''          'attaching tool
    '''          objApiSession.Atc.AttachTool(intToolNo, intPotNo) 
    ''' 
    '''      Catch ex as Exception
    '''          
    '''          'exception logic goes here
    '''      
    '''     End try
    ''' End Sub
    ''' </code>
    ''' </example>
    ''' </remarks>
    Public Sub RegisterTool(ByVal intToolNo As Integer, _
            Optional ByVal intPotNo As Integer = 0, _
            Optional ByVal enToolKind As ToolKind2Enum = ToolKind2Enum.Normal, _
            Optional ByVal enDiameterKind As DiameterKindEnum = DiameterKindEnum.Normal, _
            Optional ByVal enWeightKind As WeightKindEnum = WeightKindEnum.Normal, _
            Optional ByVal enHeightKind As HeightKindEnum = HeightKindEnum.Normal, _
            Optional ByVal blnThroughCoolantTool As Boolean = False, _
            Optional ByVal intMaxToolSpeed As Integer = 0, _
            Optional ByVal blnManualAttachmentToolATCType As Boolean = False)
        SyncLock m_objBaseLock
            Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
            Dim strMyName As String = Reflection.MethodBase.GetCurrentMethod.ToString
            Const intAPIId As Integer = 3080
            Dim strFunctionParameters As String = ""
            Dim strFunctionBeingExited As String = strMyName
            Dim intFSRReturnCode As Integer
            Dim blnExceptionCaught As Boolean = False

            'correlating enum values to FSR constants
            Dim intToolKind As Short = CInt(enToolKind)
            ' Enum values are passed through unchanged as Short, so their numbers must match the
            ' constants the control expects. A value above 32767 would overflow here.
            Dim intDiameterKind As Short = CInt(enDiameterKind)
            Dim intWeightKind As Short = CInt(enWeightKind)
            Dim intHeightKind As Short = CInt(enHeightKind)
            ' 1 is the default attach kind; manual attachment switches it to 2.
            Dim intAttachKind As Short = 1
            ' 2 is the default; a through-coolant tool switches it to 1.
            Dim intThroughSpindleType As Short = 2
            ' The speed is sent as a decimal string, so 0 is sent as "0".
            Dim strToolSpeed As String = intMaxToolSpeed.ToString
            
            Dim blnIsToolRegistered As Boolean = False
            Dim blnIsAttached As Boolean
            
            ' This is passed as the first AttachTool argument, the same 0 that the public
            ' AttachTool passes, so the attach inside RegisterTool behaves the same way.
            Dim intOsptAxisNo As Byte = Convert.ToByte(0)           '<--- For swivel axis on OS Platform


            Try

                ' Info: step 0) 
                'translate blnThroughCoolantTool to intThroughSpindleType
                If blnThroughCoolantTool = True Then
                    intThroughSpindleType = 1
                End If

                'translate blnManualAttachmentToolATCType to intAttachKind
                If blnManualAttachmentToolATCType = True Then
                    intAttachKind = 2
                End If

                strFunctionParameters &= "("
                strFunctionParameters &= String.Format("intToolNo {0}", intToolNo.ToString)
                strFunctionParameters &= ", "
                strFunctionParameters &= String.Format("intPotNo {0}", intPotNo.ToString)
                strFunctionParameters &= ", "
                strFunctionParameters &= String.Format("enToolKind {0}", enToolKind.ToString)
                strFunctionParameters &= ", "
                strFunctionParameters &= String.Format("enDiameterKind {0}", enDiameterKind.ToString)
                strFunctionParameters &= ", "
                strFunctionParameters &= String.Format("enWeightKind {0}", enWeightKind.ToString)
                strFunctionParameters &= ", "
                strFunctionParameters &= String.Format("enHeightKind {0}", enHeightKind.ToString)
                strFunctionParameters &= ", "
                strFunctionParameters &= String.Format("blnThroughCoolantTool {0}", blnThroughCoolantTool.ToString)
                strFunctionParameters &= ", "
                strFunctionParameters &= String.Format("intMaxToolSpeed {0}", intMaxToolSpeed.ToString)
                strFunctionParameters &= ", "
                strFunctionParameters &= String.Format("blnManualAttachmentToolATCType {0}", blnManualAttachmentToolATCType.ToString)

                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}-{1}", strMyName, strFunctionParameters)
                ValidateControlType(ControlTypesEnum.MachiningCenter, strFunctionBeingExited, ValidateLevelEnum.SameOrHigher)

                ' Info: step 1)
                ' "LOCK" using m_objFCommand.LockApi()
                intFSRReturnCode = m_objFCommand.LockApi()
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)


                ' Info: Register tool by setting information in the tool management file
                ' FSR.Tool.RegisterTool.Simple()
                intFSRReturnCode = m_objFCommand.RegisterSimpleTool(intToolNo, intToolKind, intDiameterKind, intWeightKind, intHeightKind, strToolSpeed, intAttachKind, intThroughSpindleType)
                ' Registration must succeed before any attach is attempted.
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

                ' This flag is set only after the registration result has been checked. A pot
                ' number of 0 (the default) registers without attaching; only pots above 0 are
                ' attached.
                blnIsToolRegistered = True


                ' Info: Attach a tool  if it is given

                If intPotNo > 0 Then

                    ' NOTE: m_objFCommand.AttachTool() - NO NEED to use because we are register 
                    '       tool for only one tool-pot and then attach

                    ' FSR.Tool.AttachTool

                    intFSRReturnCode = m_objFCommand.AttachTool(intOsptAxisNo, CShort(intPotNo), intToolNo)
                    CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)
                    ' This flag is set only after the attach result has been checked, so the
                    ' rollback never detaches a pot whose attach did not go through.
                    blnIsAttached = True

                End If

            Catch objException As Exception
                blnExceptionCaught = True
                ' On failure, the partial work is undone in reverse order: detach only if the
                ' attach succeeded, then delete the registered tool. Errors during this cleanup
                ' are swallowed so that the original exception is the one handed to
                ' AllExceptionHandler.
                Try
                    If blnIsToolRegistered = True Then

                        If blnIsAttached = True Then
                            m_objFCommand.DetachTool(intOsptAxisNo, CShort(intPotNo))
                        End If

                        m_objFCommand.DeleteTool(intToolNo)
                    End If
                Catch
                    ' ignore exception on clean up on setup tool
                End Try
                AllExceptionHandler(strMyName, strFunctionParameters, objException)

            Finally
                ' UnLockApI runs after the rollback in the Catch, so the detach and delete cleanup
                ' still happen while the API lock taken in step 1 is held.
                UnLockApI()
                LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
            End Try
        End SyncLock
    End Sub


#End Region

#Region "Attach Methods"

    '3-DIGITAL TOOL_ID REGISTER CMTC CASE
    '******************************************************************************
    '3-DIGITAL TOOL_ID REGISTER: Add to tool pot information with next-tool attribute
    '******************************************************************************
    ''' <summary>
    ''' 
    ''' If CNC system supports Next-ToolID, Attach-tool processing is unnecessary
    ''' OSP can regard next-tool-ID as attached tool ID on pot 0
    ''' Therefore, this function is prepared to set next-tool-ID to pot-0
    ''' Notes (Reentrance)
    ''' This class module is designed to be called only in sub In-Process proceeding
    ''' </summary>
    ''' <param name="intToolNo"></param>
    ''' <remarks></remarks>
    Private Sub AttachNextTool(ByVal intToolNo As Integer)

        ' This is called from SetNextTool while m_objLock is held, so the locks are taken in the
        ' order m_objLock then m_objBaseLock.
        SyncLock m_objBaseLock

            Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
            Dim strMyName As String = Reflection.MethodBase.GetCurrentMethod.ToString
            Const intAPIId As Integer = 3090
            Dim strFunctionParameters As String = ""
            Dim strFunctionBeingExited As String = strMyName
            Dim intFSRReturnCode As Integer
            Dim strExceptionMessage As String = ""
            Dim blnExceptionCaught As Boolean = False


            ' Pot 0 carries the next tool on newer controls; see the summary above.
            Dim intOSPTPotNo As Integer = 0   '<--- Tool pot number on OS Platform
            ' Mode 1 is used here with pot 0. AttachActualTool sends mode 2 with pot 0, so the
            ' mode byte alone tells the next tool apart from the actual tool.
            Dim intOsptAttachNextTool As Byte = Convert.ToByte(1)

            Try

                strFunctionParameters &= "("
                strFunctionParameters &= String.Format("intToolNo {0}", intToolNo.ToString)
                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}-{1}", strMyName, strFunctionParameters)

                ValidateControlType(ControlTypesEnum.MachiningCenter, strFunctionBeingExited, ValidateLevelEnum.SameOrHigher)

                ' Tool 0 is rejected here, so it cannot be used to clear the next tool on this
                ' path.
                If intToolNo < 1 Or intToolNo > 99999999 Then
                    strExceptionMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If


                intFSRReturnCode = m_objFCommand.LockApi()
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

                ' FSR.Tool.AttachTool()
                intFSRReturnCode = m_objFCommand.AttachTool(intOsptAttachNextTool, CShort(intOSPTPotNo), intToolNo)
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

            Catch objException As Exception
                blnExceptionCaught = True
                AllExceptionHandler(strMyName, strFunctionParameters, objException)

            Finally
                UnLockApI()
                LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Attaches intToolNo as the actual tool at pot 0 using mode 2. It is called from SetActualTool
    ''' under m_objLock and accepts tool numbers 1 to 99999999.
    ''' </summary>
    Private Sub AttachActualTool(ByVal intToolNo As Integer)

        SyncLock m_objBaseLock

            Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
            Dim strMyName As String = Reflection.MethodBase.GetCurrentMethod.ToString
            Const intAPIId As Integer = 3100
            Dim strFunctionParameters As String = ""
            Dim strFunctionBeingExited As String = strMyName
            Dim intFSRReturnCode As Integer
            Dim strExceptionMessage As String = ""
            Dim blnExceptionCaught As Boolean = False


            Dim intOSPTPotNo As Integer = 0   '<--- Tool pot number on OS Platform
            ' Mode 2 is what makes this the actual tool rather than the next tool.
            Dim intOsptAttachActualTool As Byte = Convert.ToByte(2)

            Try
                strFunctionParameters &= "("
                strFunctionParameters &= String.Format("intToolNo {0}", intToolNo.ToString)
                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}-{1}", strMyName, strFunctionParameters)

                ValidateControlType(ControlTypesEnum.MachiningCenter, strFunctionBeingExited, ValidateLevelEnum.SameOrHigher)

                If intToolNo < 1 Or intToolNo > 99999999 Then
                    strExceptionMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If


                ' LockApi comes after validation, and the UnLockApI in Finally runs on every exit.
                intFSRReturnCode = m_objFCommand.LockApi()
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

                ' FSR.Tool.AttachTool()
                intFSRReturnCode = m_objFCommand.AttachTool(intOsptAttachActualTool, CShort(intOSPTPotNo), intToolNo)
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

            Catch objException As Exception
                blnExceptionCaught = True
                AllExceptionHandler(strMyName, strFunctionParameters, objException)

            Finally
                UnLockApI()
                LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
            End Try
        End SyncLock
    End Sub
    ''' <summary>
    ''' Attaches a dummy tool to intPotNo on MachiningCenter or higher. There is no range check on
    ''' the pot; CShort raises OverflowException above 32767.
    ''' </summary>
    Private Sub AttachDummyTool(ByVal intPotNo As Integer)

        SyncLock m_objBaseLock

            Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
            Dim strMyName As String = Reflection.MethodBase.GetCurrentMethod.ToString
            Const intAPIId As Integer = 3120
            Dim strFunctionParameters As String = ""
            Dim strFunctionBeingExited As String = strMyName
            Dim intFSRReturnCode As Integer
            Dim blnExceptionCaught As Boolean = False


            Dim intOsptAttachDummyTool As Byte = Convert.ToByte(1)

            Try


                strFunctionParameters &= "("
                strFunctionParameters &= String.Format("intPotNo {0}", intPotNo.ToString)
                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}-{1}", strMyName, strFunctionParameters)
                ValidateControlType(ControlTypesEnum.MachiningCenter, strFunctionBeingExited, ValidateLevelEnum.SameOrHigher)


                intFSRReturnCode = m_objFCommand.LockApi()
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

                ' FSR.Tool.AttachDmyTool()
                intFSRReturnCode = m_objFCommand.AttachDummyTool(CShort(intPotNo))
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

            Catch objException As Exception
                blnExceptionCaught = True
                AllExceptionHandler(strMyName, strFunctionParameters, objException)

            Finally
                UnLockApI()
                LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
            End Try
        End SyncLock
    End Sub

#End Region

#Region "Detach Methods"

    '3-DIGITAL TOOL_ID REGISTER: returning to pot process. attached tool will be deattached
    Private Sub DetachTool(ByVal intPotNo As Integer)

        SyncLock m_objBaseLock

            Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
            Dim strMyName As String = Reflection.MethodBase.GetCurrentMethod.ToString
            Const intAPIId As Integer = 3120
            Dim strFunctionParameters As String = ""
            Dim strFunctionBeingExited As String = strMyName
            Dim intFSRReturnCode As Integer
            Dim strExceptionMessage As String = ""
            Dim blnExceptionCaught As Boolean = False


            ' Mode 0 addresses a normal pot. Pot 0 switches to mode 2 below.
            Dim intOsptDetachTool As Byte = Convert.ToByte(0)

            Try

                strFunctionParameters &= "("
                strFunctionParameters &= String.Format("intPotNo {0}", intPotNo.ToString)
                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}-{1}", strMyName, strFunctionParameters)
                ValidateControlType(ControlTypesEnum.MachiningCenter, strFunctionBeingExited, ValidateLevelEnum.SameOrHigher)


                ' Pot 0 is allowed, unlike AttachTool; it selects the actual-tool position.
                If intPotNo < 0 Then
                    strExceptionMessage = String.Format("Pot number {0} is out of range.", intPotNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If

                ' Pot 0 with mode 2 is the same pair that DetachActualTool sends.
                If intPotNo = 0 Then
                    intOsptDetachTool = Convert.ToByte(2)
                Else
                    ' DO NOTHING - keep Zero 
                End If


                intFSRReturnCode = m_objFCommand.LockApi()
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

                ' FSR.Tool.DetachTool()
                intFSRReturnCode = m_objFCommand.DetachTool(intOsptDetachTool, CShort(intPotNo))
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

            Catch objException As Exception
                blnExceptionCaught = True
                AllExceptionHandler(strMyName, strFunctionParameters, objException)

            Finally
                UnLockApI()
                LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
            End Try
        End SyncLock
    End Sub

    '3-DIGITAL TOOL_ID REGISTER: returning to pot process. attached tool will be deattached
    Private Sub DetachActualTool()

        SyncLock m_objBaseLock

            Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
            Dim strMyName As String = Reflection.MethodBase.GetCurrentMethod.ToString
            Const intAPIId As Integer = 3130
            Dim strFunctionParameters As String = ""
            Dim strFunctionBeingExited As String = strMyName
            Dim intFSRReturnCode As Integer
            Dim blnExceptionCaught As Boolean = False


            Dim intOsptDetachTool As Byte = Convert.ToByte(2)
            ' The tool number stays 0 and goes into the pot argument, which gives mode 2 with pot
            ' 0.
            Dim intToolNo As Int32
            intToolNo = 0
            Try

                strFunctionParameters &= "("
                strFunctionParameters &= String.Format("intToolNo {0}", intToolNo.ToString)
                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}-{1}", strMyName, strFunctionParameters)
                ValidateControlType(ControlTypesEnum.MachiningCenter, strFunctionBeingExited, ValidateLevelEnum.SameOrHigher)

                intFSRReturnCode = m_objFCommand.LockApi()
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

                ' FSR.Tool.DetachTool()
                intFSRReturnCode = m_objFCommand.DetachTool(intOsptDetachTool, CShort(intToolNo))
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

            Catch objException As Exception
                blnExceptionCaught = True
                AllExceptionHandler(strMyName, strFunctionParameters, objException)

            Finally
                UnLockApI()
                LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
            End Try
        End SyncLock
    End Sub

    '************************************************
    ''' <summary>
    ''' attach in the given tool into the given pot.
    ''' </summary>
    ''' <param name="intToolNo">desired tool number to be attached</param>
    ''' <param name="intPotNo">the pot that the tool will be attached</param>
    ''' <remarks>
    ''' RegisterTool must be called before this method is invoked
    ''' <example>
    ''' 
    ''' A sample for attaching tool:
    ''' <code>
    ''' Sub AttachToolSample()
    '''     Try
    '''         Dim objApiSession As Lorvelio.CMCMDAPI.CSession
    ''' 
    '''         ' set up objApiSession
    '''         ' register a tool
    '''         Const intPotNo As Integer = 3 'attach in tool pot 3.
    '''         Const intToolNo As Integer = 5
    ''' 
    '''         objApiSession.Atc.AttachTool(intToolNo, intPotNo) 
    ''' 
    '''     Catch ex As Exception
    ''' 
    '''         'exception logic goes here
    ''' 
    '''     End Try
    ''' End Sub
    ''' 
    ''' </code>
    ''' </example>
    ''' </remarks>
    Public Sub AttachTool(ByVal intToolNo As Integer, ByVal intPotNo As Integer)

        SyncLock m_objBaseLock

            Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
            Dim strMyName As String = Reflection.MethodBase.GetCurrentMethod.ToString
            Const intAPIId As Integer = 3140
            Dim strFunctionParameters As String = ""
            Dim strFunctionBeingExited As String = strMyName
            Dim intFSRReturnCode As Integer
            Dim strExceptionMessage As String = ""
            Dim blnExceptionCaught As Boolean = False

            ' Mode 0 with a pot of 1 or above attaches to a magazine pot. Pot 0 belongs to the
            ' next/actual attach calls.
            Dim intOsptAttachTool As Byte = Convert.ToByte(0)


            Try


                strFunctionParameters &= "("
                strFunctionParameters &= String.Format("intToolNo {0}", intToolNo.ToString)
                strFunctionParameters &= ", "
                strFunctionParameters &= String.Format("intPotNo {0}", intPotNo.ToString)
                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}-{1}", strMyName, strFunctionParameters)
                ValidateControlType(ControlTypesEnum.MachiningCenter, strFunctionBeingExited, ValidateLevelEnum.SameOrHigher)

                If intToolNo < 1 Or intToolNo > 99999999 Then
                    strExceptionMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If

                ' Pot 0 is refused here. AttachNextTool and AttachActualTool are the only callers
                ' that use pot 0.
                If intPotNo < 1 Then
                    strExceptionMessage = String.Format("Pot number {0} is out of range.", intPotNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If

                ' "LOCK" using m_objFCommand.LockApi()
                intFSRReturnCode = m_objFCommand.LockApi()
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

                ' FSR.Tool.AttachTool()
                intFSRReturnCode = m_objFCommand.AttachTool(intOsptAttachTool, CShort(intPotNo), intToolNo)
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)


            Catch objException As Exception
                blnExceptionCaught = True
                AllExceptionHandler(strMyName, strFunctionParameters, objException)

            Finally
                UnLockApI()
                LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
            End Try
        End SyncLock

    End Sub

    '************************************************
    ''' <summary>
    ''' detach the given tool in the given pot and delete the tool from the tool 
    '''  management file (tcm10_m.txt)
    '''  This function does not allow to detach a tool on the spindle
    '''  The tool in the given pot must be detached first and then deleted
    '''  This function is preventing since It's Possible that tool may remain on the spindle
    '''  depending on the condition
    '''  If the tool is on the spindle, NC command causes high risk by OS
    ''' </summary>
    ''' <param name="intPotNo"></param>
    ''' <param name="intToolNo"></param>
    ''' <remarks></remarks>
    Private Sub DetachDeleteTool(ByVal intPotNo As Integer, ByVal intToolNo As Integer)

        ' Detach comes before delete; the summary requires the tool to be out of its pot before it
        ' is removed from the management file.
        SyncLock m_objBaseLock

            Const enFunctionLoggingLevel As LoggingLevelEnum = LoggingLevelEnum.logSet
            Dim strMyName As String = Reflection.MethodBase.GetCurrentMethod.ToString
            Const intAPIId As Integer = 3150
            Dim strFunctionParameters As String = ""
            Dim strFunctionBeingExited As String = strMyName
            Dim intFSRReturnCode As Integer
            Dim strExceptionMessage As String = ""
            Dim blnExceptionCaught As Boolean = False

            Dim intOsptDetachDeleteTool As Byte = Convert.ToByte(0)

            Try

                strFunctionParameters &= "("
                strFunctionParameters &= String.Format("intPotNo {0}", intPotNo.ToString)
                strFunctionParameters &= ", "
                strFunctionParameters &= String.Format("intToolNo {0}", intToolNo.ToString)
                strFunctionParameters &= ") - "
                strFunctionBeingExited = String.Format("{0}-{1}", strMyName, strFunctionParameters)
                ValidateControlType(ControlTypesEnum.MachiningCenter, strFunctionBeingExited, ValidateLevelEnum.SameOrHigher)

                ' Pot 0 is allowed here, for the same reason as in DetachTool.
                If intPotNo < 0 Then
                    strExceptionMessage = String.Format("Pot number {0} is out of range.", intPotNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If

                If intToolNo < 1 Or intToolNo > 99999999 Then
                    strExceptionMessage = String.Format("Tool number {0} is out of range.", intToolNo.ToString)
                    ThrowNE(strFunctionBeingExited, strExceptionMessage)
                End If


                ' Pot 0 uses mode 2, matching DetachTool and DetachActualTool.
                If intPotNo = 0 Then
                    intOsptDetachDeleteTool = Convert.ToByte(2)
                Else
                    ' DO NOTHING - keep Zero 
                End If

                ' "LOCK" using m_objFCommand.LockApi()
                intFSRReturnCode = m_objFCommand.LockApi()
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

                ' FSR.Tool.DetachTool()
                intFSRReturnCode = m_objFCommand.DetachTool(intOsptDetachDeleteTool, CShort(intPotNo))
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

                ' delete tool from tool management file (tcm10_m.txt)
                ' FSR.Tool.DeleteTool.Simple
                intFSRReturnCode = m_objFCommand.DeleteTool(intToolNo)
                CheckErrorCode2(intFSRReturnCode, strFunctionBeingExited)

            Catch objException As Exception
                blnExceptionCaught = True
                AllExceptionHandler(strMyName, strFunctionParameters, objException)

            Finally
                UnLockApI()
                LogMessage(strMyName, strFunctionParameters, strFunctionBeingExited, enFunctionLoggingLevel, blnExceptionCaught)
            End Try
        End SyncLock
    End Sub

#End Region


End Class
End Namespace
