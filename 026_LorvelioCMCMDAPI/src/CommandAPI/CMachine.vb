Imports Lorvelio.CMCMDAPI.Enumerations

Namespace CommandAPI
    ''' <summary>
    ''' Sends commands through the inherited m_objCommand. Every method follows the same pattern: it
    ''' builds an argument string for the log, runs the command under the shared lock, checks the
    ''' result, and logs in Finally whether or not an exception occurred.
    ''' </summary>
    Public Class CMachine

        Inherits CBase

        Private Const m_strClassName As String = "CMachine"
        ''' <summary>
        ''' Shared, so every CMachine instance locks on the same object and calls from different
        ''' instances run one at a time. CMOPTool has its own separate shared lock, so a CMachine
        ''' call and a CMOPTool call do not exclude each other.
        ''' </summary>
        Private Shared m_objLock As Object = New Object

#Region " Constructors "
        '*********************************************************************
        '
        ' NAME: New
        '
        ' DESCRIPTION: Constuctor for instances of the CMachine class
        '
        '*********************************************************************
        Public Sub New()
            ' In VB, MyBase.New must be the first statement of a constructor. The class ID and
            ' class name are passed to CBase before any of the logging locals below are used.
            MyBase.New(CMACHINE_CLASS_ID, m_strClassName)
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "New"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer = 1000
            Dim strThisFuncLoggingLine As String
            Dim intFuncErrorCode As Integer
            blnFuncExceptionToThrow = False
            strThisFuncLoggingLine = ""
            blnFuncIsExceptionFlag = False
            intFuncErrorCode = (FUNCTION_FAIL)
            Try
                'Synclock each function for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.
#Region "Function Body "
                strArguments = strArguments & "("
                strArguments = strArguments & ") - "
                ' Produces the text "New() - ".
                strFuncLoggingLine = String.Format("{0}{1}", strMethodName, strArguments)
#End Region 'End body region
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                ' This runs on both the normal and the exception path. Constructors log at logAll,
                ' while command methods log at logSet.
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logAll, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub

        '*********************************************************************
        '
        ' NAME: New
        '
        ' DESCRIPTION: Constuctor for instances of the CMachine class
        '
        '*********************************************************************
        Public Sub New(ByVal strLoggingName As String)
            ' Same as the parameterless constructor, but strLoggingName is also passed to CBase.
            MyBase.New(CMACHINE_CLASS_ID, m_strClassName, strLoggingName)
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "New"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer = 1010
            Dim strThisFuncLoggingLine As String
            Dim intFuncErrorCode As Integer
            blnFuncExceptionToThrow = False
            strThisFuncLoggingLine = ""
            blnFuncIsExceptionFlag = False
            intFuncErrorCode = (FUNCTION_FAIL)
            Try
                'Synclock each function for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.
#Region "Function Body "
                strArguments = strArguments & "("
                strArguments = strArguments & String.Format("strLoggingName {0}", strLoggingName)
                strArguments = strArguments & ") - "
                ' For example, with strLoggingName "Cell1" this produces "New(strLoggingName
                ' Cell1) - ".
                strFuncLoggingLine = String.Format("{0}{1}", strMethodName, strArguments)
#End Region 'End body region
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logAll, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub

#End Region 'End constructors region

#Region " Methods "

        Public Sub InputMDI(ByVal strMDICommand As String)
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "InputMDI"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer
            Dim strThisFuncLoggingLine As String
            Dim intFuncErrorCode As Integer = 0
            blnFuncExceptionToThrow = False
            strThisFuncLoggingLine = ""
            blnFuncIsExceptionFlag = False
            intFuncErrorCode = (FUNCTION_OK)
            Try
                'Synclock each public sub,function etc. for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.
                SyncLock (m_objLock)
#Region "Function Body "
                    strArguments = strArguments & "("
                    ' If strMDICommand is Nothing, the ToString call throws here inside the Try.
                    ' The exception goes to AllExceptionHandler and InputOneBlockData is never
                    ' called.
                    strArguments = strArguments & String.Format("strMDICommand {0}", strMDICommand.ToString())
                    strArguments = strArguments & ") - "
                    strFuncLoggingLine = String.Format("{0}{1}", strMethodName, strArguments)
                    ' The block text is passed through unchanged; this layer does not check its
                    ' content or length.
                    intFuncErrorCode = m_objCommand.InputOneBlockData(strMDICommand)
                    ' Public methods hand the return code to CheckErrorCode. The production
                    ' methods below instead compare it to FUNCTION_OK themselves and throw with
                    ' the controller's last error message.
                    CheckErrorCode(intFuncErrorCode, strFuncLoggingLine)
#End Region 'End body region
                End SyncLock	'End lock on m_objLock
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                ' Any exception thrown inside the Try, including those raised by ThrowNE, ThrowAE
                ' or CheckErrorCode, is passed here together with the argument text built so far.
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logSet, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub

        ''' <summary>
        ''' Raises an operator alarm of level 1 to 3 with an optional message of up to 15 characters
        ''' after trimming.
        ''' </summary>
        Public Sub SetUserAlarm(ByVal enAlarm As UserAlarmEnum, Optional ByVal strAlarmMessage As String = "")
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "SetUserAlarm"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer = 3010
            Dim strThisFuncLoggingLine As String
            Dim intFuncErrorCode As Integer = 0
            blnFuncExceptionToThrow = False
            strThisFuncLoggingLine = ""
            blnFuncIsExceptionFlag = False
            intFuncErrorCode = (FUNCTION_OK)
            Try
                'Synclock each function for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.
                SyncLock m_objLock
#Region "Function Body "
                    strArguments = strArguments & "("
                    strArguments = strArguments & String.Format("enAlarm {0}", enAlarm.ToString())
                    strArguments = strArguments & ", "
                    ' Trim is called on the message, so Nothing would throw here. When the
                    ' argument is omitted, its default of "" is used instead and passes.
                    strArguments = strArguments & String.Format("strAlarmMessage {0}", strAlarmMessage.Trim)
                    strArguments = strArguments & ", "
                    strArguments = strArguments & ") - "
                    ' With the separators above, the logged arguments read like "(enAlarm X,
                    ' strAlarmMessage TEXT, ) - ".
                    strFuncLoggingLine = String.Format("{0}{1}", strMethodName, strArguments)

                    ' Both validations run before the argument checks and before the controller
                    ' call, so a rejected call sends nothing to the controller.
                    ValidateFeatureSet(FeatureSetEnum.Production, strFuncLoggingLine)
                    ' The control type must be TwoLathe or whatever ValidateControlType ranks
                    ' above it, because SameOrHigher is passed.
                    ValidateControlType(ControlTypeEnum.TwoLathe, strFuncLoggingLine, ValidateLevelEnum.SameOrHigher)
                    ' The enum is compared as a number, so only levels 1 to 3 are accepted. That
                    ' range also keeps the CShort conversion below within limits.
                    If (enAlarm > 3 Or enAlarm < 1) Then
                        ThrowNE(strFuncLoggingLine, "Invalid User Alarm level")
                    End If
                    ' The length is measured after trimming. For example, "  TEMP HIGH  " counts
                    ' as 9 characters, and a 16-character message is rejected. Only the trimmed
                    ' text is sent to the controller.
                    If (strAlarmMessage.Trim.Length > 15) Then
                        ThrowNE(strFuncLoggingLine, "Invalid User Alarm Message - String length must be equal to or less than 15 characters.")
                    End If

                    ' The trimmed message is sent, matching the length that was just checked.
                    intFuncErrorCode = m_objCommand.GenerateThincAlarm(CShort(enAlarm), strAlarmMessage.Trim)

                    CheckErrorCode(intFuncErrorCode, strFuncLoggingLine)
#End Region 'End body region
                End SyncLock	'End lock on m_objLock
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logSet, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub

        ''' <summary>
        ''' Clears the alarm through ClearThincAlarmD. It needs the same feature set and control
        ''' type as SetUserAlarm but takes no arguments to check.
        ''' </summary>
        Public Sub ClearUserAlarmD()
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "ClearUserAlarmD"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer = 3020
            Dim strThisFuncLoggingLine As String
            Dim intFuncErrorCode As Integer = 0
            blnFuncExceptionToThrow = False
            strThisFuncLoggingLine = ""
            blnFuncIsExceptionFlag = False
            intFuncErrorCode = (FUNCTION_OK)
            Try
                'Synclock each function for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.
                SyncLock m_objLock
#Region "Function Body "
                    strArguments = strArguments & "("
                    strArguments = strArguments & ") - "

                    ' Unlike the other methods, this log line does not start with the method name;
                    ' it reads "Clear user alarm level = D".
                    strFuncLoggingLine = String.Format("Clear user alarm level = {0}", "D")


                    ValidateFeatureSet(FeatureSetEnum.Production, strFuncLoggingLine)
                    ValidateControlType(ControlTypeEnum.TwoLathe, strFuncLoggingLine, ValidateLevelEnum.SameOrHigher)

                    intFuncErrorCode = m_objCommand.ClearThincAlarmD()

                    CheckErrorCode(intFuncErrorCode, strFuncLoggingLine)
#End Region 'End body region
                End SyncLock	'End lock on m_objLock
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logSet, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub

#Region "Production"

        Private Sub CycleStart()
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "CycleStart"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer
            Dim strThisFuncLoggingLine As String
            Dim intFuncErrorCode As Integer = 0
            blnFuncExceptionToThrow = False
            strThisFuncLoggingLine = ""
            blnFuncIsExceptionFlag = False
            intFuncErrorCode = (FUNCTION_OK)
            Try
                'Synclock each public sub,function etc. for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.
                SyncLock (m_objLock)
#Region "Function Body "
                    strArguments = strArguments & "("
                    strArguments = strArguments & ") - "
                    ' This log line reads "Cycle Start" rather than the usual method-name form.
                    strFuncLoggingLine = String.Format("{0}", "Cycle Start")
                    intFuncErrorCode = m_objCommand.CycleStart()
                    ' GetLastErrorMsg is read inside the SyncLock, so no other call from this
                    ' class can send a command between the failure and the read.
                    If intFuncErrorCode <> FUNCTION_OK Then
                        ThrowAE(strFuncLoggingLine, m_objCommand.GetLastErrorMsg())
                    End If
#End Region 'End body region
                End SyncLock	'End lock on m_objLock
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logSet, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub

        Private Sub CycleStep()
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "CycleStep"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer
            Dim strThisFuncLoggingLine As String
            Dim intFuncErrorCode As Integer = 0
            blnFuncExceptionToThrow = False
            strThisFuncLoggingLine = ""
            blnFuncIsExceptionFlag = False
            intFuncErrorCode = (FUNCTION_OK)
            Try
                'Synclock each public sub,function etc. for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.
                SyncLock (m_objLock)
#Region "Function Body "
                    strArguments = strArguments & "("
                    strArguments = strArguments & ") - "
                    strFuncLoggingLine = String.Format("{0}{1}", strMethodName, strArguments)
                    intFuncErrorCode = m_objCommand.CycleStep()
                    If intFuncErrorCode <> FUNCTION_OK Then
                        ThrowAE(strFuncLoggingLine, m_objCommand.GetLastErrorMsg())
                    End If
#End Region 'End body region
                End SyncLock	'End lock on m_objLock
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logSet, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub

        Private Sub CycleStop()
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "CycleStop"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer
            Dim strThisFuncLoggingLine As String
            Dim intFuncErrorCode As Integer = 0
            blnFuncExceptionToThrow = False
            strThisFuncLoggingLine = ""
            blnFuncIsExceptionFlag = False
            intFuncErrorCode = (FUNCTION_OK)
            Try
                'Synclock each public sub,function etc. for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.
                SyncLock (m_objLock)
#Region "Function Body "
                    strArguments = strArguments & "("
                    strArguments = strArguments & ") - "
                    strFuncLoggingLine = String.Format("{0}{1}", strMethodName, strArguments)

                    intFuncErrorCode = m_objCommand.CycleStop()
                    If intFuncErrorCode <> FUNCTION_OK Then
                        ThrowAE(strFuncLoggingLine, m_objCommand.GetLastErrorMsg())
                    End If
#End Region 'End body region
                End SyncLock	'End lock on m_objLock
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logSet, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub

        Private Sub ResetNC()
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "ResetNC"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer
            Dim strThisFuncLoggingLine As String
            Dim intFuncErrorCode As Integer = 0
            blnFuncExceptionToThrow = False
            strThisFuncLoggingLine = ""
            blnFuncIsExceptionFlag = False
            intFuncErrorCode = (FUNCTION_OK)
            Try
                'Synclock each public sub,function etc. for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.
                SyncLock (m_objLock)
#Region "Function Body "
                    strArguments = strArguments & "("
                    strArguments = strArguments & ") - "
                    strFuncLoggingLine = String.Format("{0}{1}", strMethodName, strArguments)
                    ' ResetNC is carried out through ResetProgram. A nonzero return code is
                    ' treated as a failure.
                    intFuncErrorCode = m_objCommand.ResetProgram()

                    If intFuncErrorCode <> FUNCTION_OK Then
                        ThrowAE(strFuncLoggingLine, m_objCommand.GetLastErrorMsg())
                    End If
#End Region 'End body region
                End SyncLock	'End lock on m_objLock
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logSet, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub

        ''' <summary>
        ''' The value is passed straight to put_FeedrateOverride after conversion to Short.
        ''' </summary>
        Private Sub SetFeedrateOverride(ByVal intValue As Integer)
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "SetFeedrateOverride"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer
            Dim strThisFuncLoggingLine As String
            Dim intFuncErrorCode As Integer = 0
            blnFuncExceptionToThrow = False
            strThisFuncLoggingLine = ""
            blnFuncIsExceptionFlag = False
            intFuncErrorCode = (FUNCTION_OK)
            Try
                'Synclock each public sub,function etc. for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.
                SyncLock (m_objLock)
#Region "Function Body "
                    strArguments = strArguments & "("
                    strArguments = strArguments & String.Format("intValue {0}", intValue.ToString())
                    strArguments = strArguments & ") - "
                    strFuncLoggingLine = String.Format("{0}{1}", strMethodName, strArguments)
                    ' CShort raises an OverflowException for values outside -32768 to 32767; for
                    ' example, 40000 fails here inside the Try and put_FeedrateOverride is never
                    ' called. There is no other range check on the override value in this method.
                    intFuncErrorCode = m_objCommand.put_FeedrateOverride(CShort(intValue))

                    If intFuncErrorCode <> FUNCTION_OK Then
                        ThrowAE(strFuncLoggingLine, m_objCommand.GetLastErrorMsg())
                    End If
#End Region 'End body region
                End SyncLock	'End lock on m_objLock
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logSet, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub

        ''' <summary>
        ''' The value is passed straight to put_SpindlerateOverride after conversion to Short.
        ''' </summary>
        Private Sub SetSpindlerateOverride(ByVal intValue As Integer)
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "SetSpindlerateOverride"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer
            Dim strThisFuncLoggingLine As String
            Dim intFuncErrorCode As Integer = 0
            blnFuncExceptionToThrow = False
            strThisFuncLoggingLine = ""
            blnFuncIsExceptionFlag = False
            intFuncErrorCode = (FUNCTION_OK)
            Try
                'Synclock each public sub,function etc. for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.
                SyncLock (m_objLock)
#Region "Function Body "
                    strArguments = strArguments & "("
                    strArguments = strArguments & String.Format("intValue {0}", intValue.ToString())
                    strArguments = strArguments & ") - "
                    strFuncLoggingLine = String.Format("{0}{1}", strMethodName, strArguments)
                    ' The same CShort limit applies here: values outside -32768 to 32767 throw
                    ' before put_SpindlerateOverride is called, and nothing else limits the value.
                    intFuncErrorCode = m_objCommand.put_SpindlerateOverride(CShort(intValue))

                    If intFuncErrorCode <> FUNCTION_OK Then
                        ThrowAE(strFuncLoggingLine, m_objCommand.GetLastErrorMsg())
                    End If
#End Region 'End body region
                End SyncLock	'End lock on m_objLock
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logSet, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub

#End Region 'End Production region
#End Region 'End methods region

    End Class

    ''' <summary>
    ''' Edits and deletes MOP tool entries using the same locking, validation and logging pattern as
    ''' CMachine, but with its own shared lock.
    ''' </summary>
    Public Class CMOPTool

        Inherits CBase

        Private Const m_strClassName As String = "CMOPTool"
        Private Const m_intLibraryVersion As Long = 1
        Private m_intMaxToolNumber As Integer = 0
        Private m_intMaxPotNumber As Integer = 0
        ''' <summary>
        ''' In VB the bound is the upper index, so this array has 21 elements, 0 to 20.
        ''' </summary>
        Private m_arToolAttributes(20) As String

        Private Shared m_objLock As Object = New Object

#Region " Constructors "
        '*********************************************************************
        '
        ' NAME: New
        '
        ' DESCRIPTION: Constuctor for instances of the CMOPTool class
        '
        '*********************************************************************

        Public Sub New()
            ' In VB, MyBase.New must be the first statement of a constructor. The class ID and
            ' class name are passed to CBase before anything else runs.
            MyBase.New(CMOPTOOL_CLASS_ID, m_strClassName)
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String = ""
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "New"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer

            Dim strThisFuncLoggingLine As String = ""
            Dim intFuncErrorCode As Integer

            blnFuncExceptionToThrow = False

            blnFuncIsExceptionFlag = False
            'Default intFuncReturnValue to safe value, has to be checked just in case user code throws 
            'an exception before setting the Function_ok value       
            intFuncErrorCode = (FUNCTION_FAIL)
            Try
                'Synclock each function for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.

                strArguments = strArguments & "("
                strArguments = strArguments & ")" & " - "
                strFuncLoggingLine = String.Format("{0}{1}", strMethodName, strArguments)

#Region "Function Body "
#End Region 'End body region
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logAll, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub


        '*********************************************************************
        '
        ' NAME: New
        '
        ' DESCRIPTION: Constuctor for instances of the CMOPTool class
        '					- Same functionality as other constructor but allows logging class name to be specified
        '
        '*********************************************************************
        Public Sub New(ByVal strLoggingName As String)
            ' Same as the parameterless constructor, but strLoggingName is also passed to CBase.
            MyBase.New(CMOPTOOL_CLASS_ID, m_strClassName, strLoggingName)
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String = ""
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "New"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer

            Dim strThisFuncLoggingLine As String = ""
            Dim intFuncErrorCode As Integer

            blnFuncExceptionToThrow = False

            blnFuncIsExceptionFlag = False
            'Default intFuncReturnValue to safe value, has to be checked just in case user code throws 
            'an exception before setting the Function_ok value       
            intFuncErrorCode = (FUNCTION_FAIL)
            Try
                'Synclock each function for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.

                strArguments = strArguments & "("
                strArguments = strArguments & String.Format("strLoggingName {0}", strLoggingName)
                strArguments = strArguments & ")" & " - "
                strFuncLoggingLine = String.Format("{0}{1}", strMethodName, strArguments)

#Region "Function Body "
#End Region 'End body region
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logAll, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub
#End Region 'End constructors region

#Region " Methods "
        ''' <summary>
        ''' Validates the tool and class numbers, then calls MopEdit. Requires the EditLevel feature
        ''' set.
        ''' </summary>
        Public Sub Edit(ByVal intToolNo As Integer, ByVal intClassNo As Integer)
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String = ""
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "Edit"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer = 0
            Dim strThisFuncLoggingLine As String = ""
            Dim intFuncErrorCode As Integer = 0
            Dim strEmptyStr As String = "*"

            blnFuncExceptionToThrow = False

            blnFuncIsExceptionFlag = False
            'Default intFuncReturnValue to safe value, has to be checked just in case user code throws 
            'an exception before setting the Function_ok value       
            intFuncErrorCode = (FUNCTION_FAIL)
            Try
                'Synclock each public sub,function etc. for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.
                SyncLock m_objLock
                    strArguments = strArguments & "("
                    strArguments = strArguments & String.Format("intToolNo {0}", intToolNo.ToString())
                    strArguments = strArguments & ", "
                    strArguments = strArguments & String.Format("intClassNo {0}", intClassNo.ToString())

                    strArguments = strArguments & ")" & " - "
                    strFuncLoggingLine = String.Format("{0}{1}", strMethodName, strArguments)

#Region "Function Body "
                    ' The feature set is checked before the argument ranges, so a missing
                    ' EditLevel feature is reported even when the arguments are also invalid.
                    ValidateFeatureSet(FeatureSetEnum.EditLevel, strFuncLoggingLine)

                    ' Only the lower bound is checked. A tool number above 32767 passes this test
                    ' but throws an OverflowException at the CShort conversion below, so MopEdit
                    ' is never called.
                    If intToolNo < 1 Then
                        strDynamicText = String.Format("Invalid MOP Tool No {0}", intToolNo.ToString())
                        ThrowNE(strFuncLoggingLine, strDynamicText)
                    End If

                    ' Class numbers 0 to 9 are accepted, which also keeps the CShort conversion
                    ' below within range.
                    If intClassNo < 0 Or intClassNo > 9 Then
                        strDynamicText = String.Format("Invalid MOP Tool class number {0}", intClassNo.ToString())
                        ThrowNE(strFuncLoggingLine, strDynamicText)
                    End If

                    ' Both values have already passed the range checks above; only a tool number
                    ' above 32767 can still overflow here.
                    intFuncErrorCode = m_objCommand.MopEdit(CShort(intToolNo), CShort(intClassNo))

                    CheckErrorCode(intFuncErrorCode, strFuncLoggingLine)

#End Region 'End body region
                End SyncLock	'End lock on m_objLock
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logSet, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub
        ''' <summary>
        ''' Validates the tool and class numbers, then calls MopDelete. Requires the EditLevel
        ''' feature set.
        ''' </summary>
        Public Sub Delete(ByVal intToolNo As Integer, ByVal intClassNo As Integer)
            'Return value safe defaults
            Dim blnFuncIsExceptionFlag As Boolean
            Dim blnFuncExceptionToThrow As Boolean
            Dim strFuncTraceData As String = ""
            Dim strArguments As String = ""
            Dim strFuncLoggingLine As String = ""
            Dim strMethodName As String = "Delete"
            Dim strDynamicText As String = ""
            Dim intMessageType As Integer = 0
            Dim strThisFuncLoggingLine As String = ""
            Dim intFuncErrorCode As Integer = 0
            Dim strEmptyStr As String = "*"

            blnFuncExceptionToThrow = False

            blnFuncIsExceptionFlag = False
            'Default intFuncReturnValue to safe value, has to be checked just in case user code throws 
            'an exception before setting the Function_ok value       
            intFuncErrorCode = (FUNCTION_FAIL)
            Try
                'Synclock each public sub,function etc. for Thread Safety & prevent MultiThreading violations
                'This Object has one gobal SyncLock for every routine/function
                'This object is also selflocking, which means that no matter what any other Global objects use while calling, the SyncLock will handle it.
                SyncLock m_objLock
                    strArguments = strArguments & "("
                    strArguments = strArguments & String.Format("intToolNo {0}", intToolNo.ToString())
                    strArguments = strArguments & ", "
                    strArguments = strArguments & String.Format("intClassNo {0}", intClassNo.ToString())

                    strArguments = strArguments & ")" & " - "
                    strFuncLoggingLine = String.Format("{0}{1}", strMethodName, strArguments)

#Region "Function Body "
                    ' The feature set is checked before the argument ranges, so a missing
                    ' EditLevel feature is reported even when the arguments are also invalid.
                    ValidateFeatureSet(FeatureSetEnum.EditLevel, strFuncLoggingLine)

                    ' Only the lower bound is checked. A tool number above 32767 passes this test
                    ' but throws an OverflowException at the CShort conversion below, so MopDelete
                    ' is never called.
                    If intToolNo < 1 Then
                        strDynamicText = String.Format("Invalid MOP Tool No {0}", intToolNo.ToString())
                        ThrowNE(strFuncLoggingLine, strDynamicText)
                    End If

                    ' Class numbers 0 to 9 are accepted, which also keeps the CShort conversion
                    ' below within range.
                    If intClassNo < 0 Or intClassNo > 9 Then
                        strDynamicText = String.Format("Invalid MOP Tool class number {0}", intClassNo.ToString())
                        ThrowNE(strFuncLoggingLine, strDynamicText)
                    End If

                    intFuncErrorCode = m_objCommand.MopDelete(CShort(intToolNo), CShort(intClassNo))

                    CheckErrorCode(intFuncErrorCode, strFuncLoggingLine)

#End Region 'End body region
                End SyncLock	'End lock on m_objLock
            Catch excError As Exception
                'Possible message box call here but not recommended for dynamic linked classes!
                blnFuncIsExceptionFlag = True
                AllExceptionHandler(strMethodName, strArguments, excError)
            Finally
                LogMessage(strMethodName, strArguments, strFuncLoggingLine, LoggingLevelEnum.logSet, blnFuncIsExceptionFlag)
            End Try
            Return
        End Sub
#End Region 'End methods region

    End Class

End Namespace
