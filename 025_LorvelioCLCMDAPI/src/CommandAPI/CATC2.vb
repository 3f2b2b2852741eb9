Option Explicit On
Option Strict On
Imports Lorvelio.CLCMDAPI.Enumerations

Namespace CommandAPI
    ''' <summary>
    ''' C# only API to eliminate enum conversion
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class CATC2
        Inherits CBase

#Region " Module Globals "

        Const m_strClassName As String = "CATC2"
        Const m_intLibraryVersion As Long = 1

#End Region

        ''' <summary>
        ''' One lock is shared by every instance, so calls from all CATC2 objects are serialized,
        ''' not just calls on the same object.
        ''' </summary>
        Private Shared m_objLock As Object = New Object()

#Region " Constructors --- "

        ''' <summary>
        ''' Constructor for the class
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New(CATC2_CLASS_ID, "CATC2")

            Const strProcedureName As String = "New"
            Dim strMethodName As String = ""
            Dim strMessage As String = ""

            ' Sections 1000 and 1010 tell the two constructors apart in error reports.
            Const intSection As Integer = 1000
            Dim strActivity As String = ""
            Dim blnHasErrors As Boolean = False

            Try
                'create a log for this object
                strMethodName += "("
                strMethodName += ")"
                strMethodName += " - "

            Catch Except As Exception

                blnHasErrors = True
                AllExceptionHandler(strProcedureName, strMethodName, Except, intSection)

            Finally
                ' The constructor is logged even when it fails, so every object creation leaves
                ' one log entry.
                LogMessage(strProcedureName, strMethodName, ApiLog.loggingRequestType.misc, blnHasErrors)
            End Try
        End Sub

        ''' <summary>
        ''' Constructor for the class 
        ''' </summary>
        ''' <param name="strLoggingName">The name for this logging dude to truboshoot</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal strLoggingName As String)
            MyBase.New(CATC2_CLASS_ID, "CATC2", strLoggingName)

            'Member variables
            Const strProcedureName As String = "New"
            Dim strMethodName As String = ""
            Dim strMessage As String = ""

            Const intSection As Integer = 1010
            Dim strActivity As String = ""
            Dim blnHasErrors As Boolean = False

            Try
                'create a log for this object
                strMethodName += "("
                strMethodName += $"strLoggingName {strLoggingName}"
                strMethodName += ")"
                strMethodName += " - "

            Catch Except As Exception

                blnHasErrors = True
                AllExceptionHandler(strProcedureName, strMethodName, Except, intSection)

            Finally
                LogMessage(strProcedureName, strMethodName, ApiLog.loggingRequestType.misc, blnHasErrors)
            End Try
        End Sub

#End Region ' Constructors --- 

#Region " Public Methods --- "

        ''' <summary>
        ''' registers the tool information for the tool life management and workpiece measurement function
        ''' </summary>
        ''' <param name="intPotNo">the pot number being registered to</param>
        ''' <param name="intGroupNo">the tool group number being registered</param>
        ''' <param name="intSerialNo">the tool serial number being registered</param>
        ''' <param name="enSettingToolKind">the enumeration in which specifies the type of tool</param>
        ''' <param name="intEdges">the number of cutting points for the tool</param>
        ''' <param name="enSettingToolSize">the enumeration in which specifies the percent of tool size used for wear</param>
        ''' <param name="intToolAngle">the tool angle for the tool being registered</param>
        ''' <param name="enTurret">the enumeration in which specifies the turret for the tool being registered</param>
        ''' <param name="enReturnMagazine">the enumeration in which specified the return magazine or set to MG1 if not needed</param>
        ''' <remarks></remarks>
        Public Sub RegisterToolPot(ByVal intPotNo As Integer, _
                                   ByVal intGroupNo As Integer, _
                                   ByVal intSerialNo As Integer, _
                                   ByVal enSettingToolKind As ToolIDSettingToolKindEnum, _
                                   ByVal intEdges As Integer, _
                                   ByVal enSettingToolSize As ToolIDSettingToolSizeEnum, _
                                   ByVal intToolAngle As Integer, _
                                   ByVal enTurret As TurretEnum, _
                                   Optional ByVal enReturnMagazine As ReturnMagazineEnum = ReturnMagazineEnum.MG1)

            'Member variables
            Dim intStatus As Integer
            Dim sbyteReturnMagazine As sbyte
            Dim sbyteTurret As sbyte
            Dim shortToolKind As Int16
            Dim shortToolSize As Int16
            Const strProcedureName As String = "RegisterToolPot"
            Dim strMethodName As String = ""
            Dim strMessage As String = ""

            Const intSection As Integer = 3020
            Dim strActivity As String = ""
            Dim blnHasErrors As Boolean = False

            Try

                'only 1 thread may execute this method or one of the other methods, without other threads having to wait
                SyncLock m_objLock

                    'create a log for this object
                    strMethodName += "("
                    strMethodName += $"intPotNo {intPotNo.ToString}"
                    strMethodName += ", "
                    strMethodName += $"intGroupNo {intGroupNo.ToString}"
                    strMethodName += ", "
                    strMethodName += $"intSerialNo {intSerialNo.ToString}"
                    strMethodName += ", "
                    strMethodName += $"enSettingToolKind {enSettingToolKind.ToString}"
                    strMethodName += ", "
                    strMethodName += $"intToolAngle {intToolAngle.ToString}"
                    strMethodName += ", "
                    strMethodName += $"enToolSizeEnum {enSettingToolSize.ToString}"
                    strMethodName += ", "
                    strMethodName += $"enTurret {enTurret.ToString}"
                    strMethodName += ", "
                    strMethodName += $"enReturnMagazine {enReturnMagazine.ToString}"
                    strMethodName += ")"
                    strMethodName += " - "

                    strActivity = String.Format("register tool for pot number {0}, group no {1}, serial no {2}, took kind {3}, tool angle {4}, tool size {5}, and return magazine {6}", intPotNo.ToString, intGroupNo.ToString, intSerialNo, enSettingToolKind.ToString, intToolAngle.ToString, enSettingToolSize.ToString, enTurret.ToString, enReturnMagazine.ToString)

                    'valid incoming arguments
                    ValidateControlType(intSection, strActivity)
                    ' The controller and feature checks run before the argument checks. On an
                    ' unsupported controller, that error is reported instead of a range error.
                    ValidateFeatureSet(FeatureSetEnum.EightDigitsToolID, intSection, strActivity)

                    ' Only the lower bound is checked here. The upper limit for a pot number comes
                    ' from the Short conversion in the controller call.
                    If intPotNo < 1 Then
                        strMessage = String.Format("Pot number {0} is out of range.", intPotNo.ToString)
                        ' Each failure point adds its own offset to the section: +1 pot, +2 group,
                        ' +3 serial, +4 conversion and +5 controller status. For example, a bad
                        ' serial number reports 3023.
                        ThrowNE(intSection + 1, strActivity, strMessage)
                    End If
                    ' Group and serial numbers must be 1 to 9999, which fits the eight-digit tool
                    ' ID checked for above. For example, group 1234 with serial 5678.
                    If intGroupNo < 1 Or intGroupNo > 9999 Then
                        strMessage = String.Format("Group number {0} is out of range.", intGroupNo.ToString)
                        ThrowNE(intSection + 2, strActivity, strMessage)
                    End If
                    If intSerialNo < 1 Or intSerialNo > 9999 Then
                        strMessage = String.Format("Serial number {0} is out of range.", intSerialNo.ToString)
                        ThrowNE(intSection + 3, strActivity, strMessage)
                    End If

                    'convert tool setting information for Lcmd object use
                    'convert tool selection information for Lcmd object
                    Try
                        ' A conversion failure is rethrown as section + 4, so every invalid enum
                        ' value reports one code. For example, 3020 + 4 = 3024.
                        shortToolKind = GetToolIDToolKind(enSettingToolKind)
                        shortToolSize = GetToolIDToolSize(enSettingToolSize)
                        sbyteReturnMagazine = GetReturnMagazine(enReturnMagazine)
                        sbyteTurret = GetTurret(enTurret)
                    Catch Except As Exception
                        strMessage = String.Format("Invalid tool setting data - {0}", Except.Message)
                        ThrowNE(intSection + 4, strActivity, strMessage)
                    End Try

                    'call the Lcmd object
                    intStatus = m_objCommand.ToolIDDataSet(intGroupNo, intSerialNo, shortToolKind, CType(intEdges, Short), shortToolSize, CType(intToolAngle, Short), sbyteReturnMagazine, CType(intPotNo, Short), sbyteTurret)

                    'evaluate the Lcmd status and errors
                    CheckErrorCode(intStatus, intSection + 5, strActivity)

                End SyncLock

            Catch Except As Exception

                ' Edge counts and tool angles have no range check. Those values, and pot numbers
                ' above 32767, overflow in the Short casts of the controller call. The
                ' OverflowException lands here without a section offset.
                blnHasErrors = True
                AllExceptionHandler(strProcedureName, strMethodName, Except, intSection)

            Finally
                ' This always runs, on both success and failure. blnHasErrors marks whether the
                ' write failed.
                LogMessage(strProcedureName, strMethodName, ApiLog.loggingRequestType.write, blnHasErrors)
            End Try
        End Sub

#End Region

#Region " Private Support Methods --- "

        ''' <summary>
        ''' Maps turret A to 5 and turret B to 6. Any other value throws NotSupportedException,
        ''' which RegisterToolPot reports as section + 4.
        ''' </summary>
        Private Function GetTurret(ByVal enTurret As TurretEnum) As SByte
            'convert the passed in turret to an appropriate number that can be then passed
            'to the caller
            Dim sbyteTurret As SByte

            Select Case enTurret
                Case TurretEnum.A_Turret
                    sbyteTurret = Convert.ToSByte(5)
                Case TurretEnum.B_Turret
                    sbyteTurret = Convert.ToSByte(6)
                Case Else
                    Throw New NotSupportedException(String.Format("Invalid turret value {0}", sbyteTurret.ToString))
            End Select

            Return sbyteTurret
        End Function

        Private Function GetToolIDToolSize(ByVal enToolSize As ToolIDSettingToolSizeEnum) As Int16
            'convert the passed in tool size to an appropriate number that can be then passed
            'to the caller
            Dim intToolSize As Int16

            intToolSize = CType(enToolSize, Int16)

            ' Off, Minus25, Minus50, Minus75 and Minus100 become 0, 1, 3, 4 and 5. This mapping
            ' never produces code 2, so the enum value cannot be passed through unchanged.
            Select Case intToolSize
                Case ToolIDSettingToolSizeEnum.Off
                    intToolSize = 0
                Case ToolIDSettingToolSizeEnum.Minus25
                    intToolSize = 1
                Case ToolIDSettingToolSizeEnum.Minus50
                    intToolSize = 3
                Case ToolIDSettingToolSizeEnum.Minus75
                    intToolSize = 4
                Case ToolIDSettingToolSizeEnum.Minus100
                    intToolSize = 5
                Case Else
                    Throw New NotSupportedException(String.Format("Invalid tool size value {0}", intToolSize.ToString))
            End Select

            Return intToolSize
        End Function

        Private Function GetToolIDToolKind(ByVal enToolKind As ToolIDSettingToolKindEnum) As Int16
            'convert the passed in tool kind to an appropriate number that can be then passed
            'to the caller
            Dim intToolKind As Int16

            intToolKind = CType(enToolKind, Int16)

            ' Off, Standard and Long become 0, 1 and 2. Any other value throws
            ' NotSupportedException.
            Select Case intToolKind
                Case ToolIDSettingToolKindEnum.Off
                    intToolKind = 0
                Case ToolIDSettingToolKindEnum.Standard
                    intToolKind = 1
                Case ToolIDSettingToolKindEnum.Long
                    intToolKind = 2
                Case Else
                    Throw New NotSupportedException(String.Format("Invalid tool kind value {0}", intToolKind.ToString))
            End Select

            Return intToolKind
        End Function

        Private Function GetToolKind(ByVal enToolKind As SettingToolKindEnum) As Int16
            'convert the passed in tool kind to an appropriate number that can be then passed
            'to the caller
            Dim intToolKind As Int16

            intToolKind = CType(enToolKind, Int16)

            ' Each code has a single bit set. -32768 is the Int16 with only bit 15 set, and 8192,
            ' 4096 and 2048 are bits 13, 12 and 11.
            Select Case intToolKind
                Case SettingToolKindEnum.EndMill
                    intToolKind = -32768
                Case SettingToolKindEnum.DrillReamer
                    intToolKind = 8192
                Case SettingToolKindEnum.Reamer
                    intToolKind = 4096
                Case SettingToolKindEnum.Tap
                    intToolKind = 2048
                Case Else
                    Throw New NotSupportedException(String.Format("Invalid tool kind value {0}", intToolKind.ToString))
            End Select

            Return intToolKind
        End Function

        Private Function GetToolSize(ByVal enToolSize As SettingToolSizeEnum) As Int16
            'convert the passed in tool size to an appropriate number that can be then passed
            'to the caller
            Dim intToolSize As Int16

            intToolSize = CType(enToolSize, Int16)

            ' Each code is a single bit, from 4 (bit 2) to 128 (bit 7). The order of the codes
            ' does not follow the order of the enum names.
            Select Case intToolSize
                Case SettingToolSizeEnum.Plus25
                    intToolSize = 8
                Case SettingToolSizeEnum.Minus25
                    intToolSize = 4
                Case SettingToolSizeEnum.Minus50
                    intToolSize = 16
                Case SettingToolSizeEnum.Minus75
                    intToolSize = 32
                Case SettingToolSizeEnum.Minus100
                    intToolSize = 64
                Case SettingToolSizeEnum.Plus50
                    intToolSize = 128
                Case Else
                    Throw New NotSupportedException(String.Format("Invalid tool size value {0}", intToolSize.ToString))
            End Select

            Return intToolSize
        End Function

        ''' <summary>
        ''' MG1 maps to 0 and MG2 maps to 1. MG1 is the default when no return magazine is given.
        ''' </summary>
        Private Function GetReturnMagazine(ByVal enReturnMagazine As ReturnMagazineEnum) As SByte
            'convert the passed in return magazine to an appropriate number that can be then passed
            'to the caller
            Dim sbyteReturnMagazine As SByte

            Select Case enReturnMagazine
                Case ReturnMagazineEnum.MG1
                    sbyteReturnMagazine = Convert.ToSByte(0)
                Case ReturnMagazineEnum.MG2
                    sbyteReturnMagazine = Convert.ToSByte(1)
                Case Else
                    Throw New NotSupportedException(String.Format("Invalid return magazine value {0}", enReturnMagazine.ToString))
            End Select

            Return sbyteReturnMagazine
        End Function
#End Region

    End Class
End Namespace
