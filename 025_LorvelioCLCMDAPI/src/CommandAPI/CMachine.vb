' Wraps a controller command object with methods that send one MDI block, raise or clear user
' alarms, and drive cycle start, step, stop, reset and override values. Each method follows the
' same path inside a lock shared by every instance. It builds a trace of its arguments and a
' message, runs any checks, casts the base class's m_objCommand to INCLCommand, makes one interop
' call and passes the returned code to CheckErrorCode. Any exception goes to AllExceptionHandler
' with the method's base offset, and the Finally block always logs the trace with an error flag.
' Error numbers are a per-method base offset plus a small step for each point where the method can
' fail.
Imports System.Runtime.InteropServices
Imports Lorvelio.CLCMDAPI.Enumerations
Imports Lorvelio.CLCMDAPI.CLErrorHandler

Namespace CommandAPI
    ''' -----------------------------------------------------------------------------
    ''' Project		: CommandAPI
    ''' Class		: CMachine
    ''' 
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' CMachine class.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Class CMachine
        Inherits CBase

#Region "Member variables and construcotrs"
        ''' <summary>
        ''' Shared, so this one lock object serializes calls across every CMachine instance in the
        ''' process, not just within one instance. Only one command from this class reaches the
        ''' controller at a time, and SyncLock releases the lock even when the body throws.
        ''' </summary>
        Private Shared m_objLock As Object = New Object

        ''' <summary>
        ''' Identifies the instance to CBase by CMACHINE_CLASS_ID and the name "CMachine", without a
        ''' logging name.
        ''' </summary>
        Public Sub New()
            MyBase.New(CMACHINE_CLASS_ID, _
                        "CMachine")
        End Sub

        ''' <summary>
        ''' Same as the default constructor, but also hands strLoggingName on to CBase.
        ''' </summary>
        Public Sub New(ByVal strLoggingName As String)
            MyBase.New(CMACHINE_CLASS_ID, "CMachine", strLoggingName)
        End Sub
#End Region

#Region "Target Methods"
        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Input one MDI command.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Public Sub InputMDI(ByVal strMDICommand As String)

            Const strFxName As String = "InputMDI"
            ' Base 3000 is what the catch handler reports with, and 3001 goes with the
            ' controller's return code.
            Const nMyNEOffset As Integer = 3000
            Dim nErrorCode As Integer

            Dim strAdditionalFxName As String = ""
            Dim bolIsError As Boolean = False

            Dim strMessage As String
            Dim strFxEndTrace As String

            Try
                ' Lock this input code to avoid consecutive MDI calls.
                SyncLock m_objLock
                    ' strFxEndTrace starts as Nothing, which &= treats as an empty string, so the
                    ' trace reads "(strMDICommand G00 X0) - ". A Nothing command makes ToString
                    ' throw NullReferenceException here, before any controller call, and the catch
                    ' block handles it.
                    strFxEndTrace &= "("
                    strFxEndTrace &= String.Format("strMDICommand {0}", strMDICommand.ToString())
                    strFxEndTrace &= ") - "

                    strMessage = String.Format("Input MDI Command value = {0}", strMDICommand)

                    ' The command text goes through unchanged in a single call; nothing on this
                    ' side checks its length or content.
                    nErrorCode = CType(m_objCommand, Lorvelio.Interop.LCMDAPI.INCLCommand).InputOneBlockData(strMDICommand)
                    ' Offset 3001 keeps the controller's return code apart from exceptions, which
                    ' are reported with the base 3000.
                    CheckErrorCode(nErrorCode, nMyNEOffset + 1, strMessage)
                End SyncLock

            Catch exception As Exception
                ' The flag is set before the handler runs, so the Finally log marks the call as
                ' failed even if AllExceptionHandler throws again.
                bolIsError = True
                AllExceptionHandler(strFxName, strFxEndTrace, exception, nMyNEOffset)
            Finally
                ' Runs on success and failure alike; the trace holds whatever was built before any
                ' exception.
                LogMessage(strFxName, strFxEndTrace, ApiLog.loggingRequestType.outHandler, bolIsError)
            End Try
        End Sub

        ''' <summary>
        ''' Raises a user alarm at level enAlarm on a chosen sub-system, with a message of at most
        ''' 15 characters after trimming. The message defaults to empty and the sub-system to
        ''' UserAlarmSubSystemEnum.All.
        ''' </summary>
        Public Sub SetUserAlarm(ByVal enAlarm As UserAlarmEnum, _
                            Optional ByVal strAlarmMessage As String = "", _
                            Optional ByVal enUserAlarmSubSystem As UserAlarmSubSystemEnum = UserAlarmSubSystemEnum.All)
            Const strFxName As String = "SetUserAlarm"
            ' Base 3010 covers the feature, control-type and sub-system checks; 3011 is the level
            ' check, 3012 the message length and 3013 the controller return code.
            Const nMyNEOffset As Integer = 3010

            Dim nErrorCode As Integer

            Dim strAdditionalFxName As String = ""
            Dim bolIsError As Boolean = False
            ' The enum is converted to Integer so the range check and the Short conversion below
            ' work on its raw value.
            Dim nSubSystemValue As Integer = enUserAlarmSubSystem

            Dim strMessage As String
            Dim strFxEndTrace As String
            Try
                ' Lock this input code to avoid consecutive MDI calls.
                SyncLock m_objLock
                    strFxEndTrace &= "("
                    strFxEndTrace &= String.Format("enAlarm {0}", enAlarm.ToString())
                    strFxEndTrace &= ", "
                    strFxEndTrace &= String.Format("strAlarmMessage {0}", strAlarmMessage.Trim)
                    strFxEndTrace &= ", "
                    ' Enum.GetName returns Nothing for a value with no named member, so an
                    ' out-of-range sub-system shows as empty in the trace instead of throwing
                    ' here. The range check below still sees it.
                    strFxEndTrace &= String.Format("enUserAlarmSubSystem {0}", System.Enum.GetName(GetType(UserAlarmSubSystemEnum), nSubSystemValue))
                    strFxEndTrace &= ") - "

                    strMessage = String.Format("Set user alarm level = {0}, Message = {1}, sub system = {2}", enAlarm.ToString(), strAlarmMessage, nSubSystemValue.ToString())


                    ' The feature-set and control-type checks run before any argument check, both
                    ' with base 3010. The interop call comes only after every check.
                    ValidateFeatureSet(FeatureSetEnum.UserAlarm, _
                                        nMyNEOffset, _
                                        strMessage)

                    ValidateControlType(ControlTypeEnum.P200, _
                                        nMyNEOffset, _
                                        strMessage)

                    ' Accepts sub-system values 0 through 4 inclusive; 5 or -1, for example, goes
                    ' to ThrowNE with 3010.
                    If nSubSystemValue > 4 Or nSubSystemValue < 0 Then
                        ThrowNE(nMyNEOffset, _
                                strMessage, _
                                String.Format("Invalid User Alarm sub system  - {0}", nSubSystemValue.ToString()))
                    End If

                    ' The level must be 1, 2 or 3; a value of 0 or 4 goes to ThrowNE with 3011.
                    If enAlarm > 3 Or enAlarm < 1 Then
                        ThrowNE(nMyNEOffset + 1, _
                                strMessage, _
                                String.Format("Invalid User Alarm level - {0}", enAlarm.ToString()))
                    End If

                    ' Length is measured after Trim, so "  TOOL WORN  " counts as 9 characters and
                    ' passes. A message with 16 characters left after trimming goes to ThrowNE
                    ' with 3012.
                    If strAlarmMessage.Trim.Length > 15 Then
                        ThrowNE(nMyNEOffset + 2, _
                                strMessage, _
                                "Invalid User Alarm Message - String length must be equal to or less than 15 characters.")
                    End If

                    ' Sends the trimmed message, the same text that was length-checked. CShort
                    ' cannot overflow for the level or the sub-system, because both were
                    ' range-checked above.
                    nErrorCode = CType(m_objCommand, Lorvelio.Interop.LCMDAPI.INCLCommand).GenerateThincAlarmWithSystem(CShort(enAlarm), strAlarmMessage.Trim, CShort(nSubSystemValue))
                    ' 3013 goes with the controller's return code, one step past the three
                    ' argument checks.
                    CheckErrorCode(nErrorCode, nMyNEOffset + 3, strMessage)

                End SyncLock

            Catch exception As Exception
                bolIsError = True
                AllExceptionHandler(strFxName, strFxEndTrace, exception, nMyNEOffset)

            Finally
                LogMessage(strFxName, strFxEndTrace, ApiLog.loggingRequestType.outHandler, bolIsError)
            End Try
        End Sub

        ''' <summary>
        ''' Clears level-D user alarms on one sub-system, which defaults to All.
        ''' </summary>
        Public Sub ClearUserAlarmD(Optional ByVal enUserAlarmSubSystem As UserAlarmSubSystemEnum = UserAlarmSubSystemEnum.All)
            Const strFxName As String = "ClearUserAlarmD"
            ' Base 3020 covers the feature, control-type and range checks; 3021 goes with the
            ' controller return code.
            Const nMyNEOffset As Integer = 3020

            Dim nErrorCode As Integer

            Dim strAdditionalFxName As String = ""
            Dim bolIsError As Boolean = False
            Dim nSubSystemValue As Integer = enUserAlarmSubSystem

            Dim strMessage As String
            Dim strFxEndTrace As String
            Try
                ' Lock this input code to avoid consecutive MDI calls.
                SyncLock m_objLock
                    strFxEndTrace &= "("
                    strFxEndTrace &= String.Format("enUserAlarmSubSystem {0}", System.Enum.GetName(GetType(UserAlarmSubSystemEnum), nSubSystemValue))
                    strFxEndTrace &= ") - "

                    strMessage = String.Format("Clear user alarm level D for sub system {0}", nSubSystemValue.ToString())


                    ValidateFeatureSet(FeatureSetEnum.UserAlarm, _
                                        nMyNEOffset, _
                                        strMessage)

                    ValidateControlType(ControlTypeEnum.P200, _
                                        nMyNEOffset, _
                                        strMessage)


                    ' This range is narrower than in SetUserAlarm: only 0, 1 and 2 are accepted. A
                    ' sub-system value of 3 or 4, which SetUserAlarm allows, goes to ThrowNE here
                    ' with 3020.
                    If nSubSystemValue > 2 Or nSubSystemValue < 0 Then
                        ThrowNE(nMyNEOffset, _
                                strMessage, _
                                "Invalid User Alarm level")
                    End If

                    ' Runs only after the feature, control-type and range checks above, and passes
                    ' the raw sub-system number as a Short.
                    nErrorCode = CType(m_objCommand, Lorvelio.Interop.LCMDAPI.INCLCommand).ClearThincAlarmDWithSystem(CShort(nSubSystemValue))
                    CheckErrorCode(nErrorCode, nMyNEOffset + 1, strMessage)

                End SyncLock

            Catch exception As Exception
                bolIsError = True
                AllExceptionHandler(strFxName, strFxEndTrace, exception, nMyNEOffset)

            Finally
                LogMessage(strFxName, strFxEndTrace, ApiLog.loggingRequestType.outHandler, bolIsError)
            End Try
        End Sub


        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Cycle start.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Private Sub CycleStart()
            Const strFxName As String = "CycleStart"
            ' Base 3010; 3011 goes with the controller return code.
            Const nMyNEOffset As Integer = 3010
            Dim nErrorCode As Integer = 0

            Dim strAdditionalFxName As String = ""
            Dim bolIsError As Boolean = False

            Dim strMessage As String
            Dim strFxEndTrace As String

            Try
                ' Lock this input code to avoid consecutive MDI calls.
                SyncLock m_objLock
                    ' With no arguments, the trace is just "() - ".
                    strFxEndTrace &= "("
                    strFxEndTrace &= ") - "

                    strMessage = String.Format("{0}", "Cycle Start")

                    ' Takes no arguments and returns only a status code; nothing is checked before
                    ' it, and the lock is the only guard.
                    nErrorCode = CType(m_objCommand, Lorvelio.Interop.LCMDAPI.INCLCommand).CycleStart()
                    CheckErrorCode(nErrorCode, nMyNEOffset + 1, strMessage)
                End SyncLock

            Catch exception As Exception
                bolIsError = True
                AllExceptionHandler(strFxName, strFxEndTrace, exception, nMyNEOffset)
            Finally
                LogMessage(strFxName, strFxEndTrace, ApiLog.loggingRequestType.outHandler, bolIsError)
            End Try
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Cycle step.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Private Sub CycleStep()
            Const strFxName As String = "CycleStep"
            ' Base 3020; 3021 goes with the controller return code.
            Const nMyNEOffset As Integer = 3020
            Dim nErrorCode As Integer

            Dim strAdditionalFxName As String = ""
            Dim bolIsError As Boolean = False

            Dim strMessage As String
            Dim strFxEndTrace As String

            Try
                ' Lock this input code to avoid consecutive MDI calls.
                SyncLock m_objLock
                    strFxEndTrace &= "("
                    strFxEndTrace &= ") - "

                    strMessage = String.Format("{0}", "Cycle Step")

                    ' Same shape as CycleStart: one argument-free call whose status code goes to
                    ' CheckErrorCode.
                    nErrorCode = CType(m_objCommand, Lorvelio.Interop.LCMDAPI.INCLCommand).CycleStep()
                    CheckErrorCode(nErrorCode, nMyNEOffset + 1, strMessage)
                End SyncLock

            Catch exception As Exception
                bolIsError = True
                AllExceptionHandler(strFxName, strFxEndTrace, exception, nMyNEOffset)
            Finally
                LogMessage(strFxName, strFxEndTrace, ApiLog.loggingRequestType.outHandler, bolIsError)
            End Try
        End Sub


        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Cycle stop.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Private Sub CycleStop()
            Const strFxName As String = "CycleStop"
            ' Base 3030; 3031 goes with the controller return code.
            Const nMyNEOffset As Integer = 3030
            Dim nErrorCode As Integer

            Dim strAdditionalFxName As String = ""
            Dim bolIsError As Boolean = False

            Dim strMessage As String
            Dim strFxEndTrace As String

            Try
                ' Lock this input code to avoid consecutive MDI calls.
                SyncLock m_objLock
                    strFxEndTrace &= "("
                    strFxEndTrace &= ") - "

                    strMessage = String.Format("{0}", "Cycle Stop")

                    ' No checks precede the stop request, so under the shared lock it waits only
                    ' for any other CMachine call in progress.
                    nErrorCode = CType(m_objCommand, Lorvelio.Interop.LCMDAPI.INCLCommand).CycleStop()
                    CheckErrorCode(nErrorCode, nMyNEOffset + 1, strMessage)
                End SyncLock

            Catch exception As Exception
                bolIsError = True
                AllExceptionHandler(strFxName, strFxEndTrace, exception, nMyNEOffset)
            Finally
                LogMessage(strFxName, strFxEndTrace, ApiLog.loggingRequestType.outHandler, bolIsError)
            End Try
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Reset program.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Private Sub ResetNC()
            Const strFxName As String = "ResetNC"

            ' Base 3040; 3041 goes with the controller return code.
            Const nMyNEOffset As Integer = 3040
            Dim nErrorCode As Integer

            Dim strAdditionalFxName As String = ""
            Dim bolIsError As Boolean = False

            Dim strMessage As String
            Dim strFxEndTrace As String

            Try
                ' Lock this input code to avoid consecutive MDI calls.
                SyncLock m_objLock
                    strFxEndTrace &= "("
                    strFxEndTrace &= ") - "

                    strMessage = String.Format("{0}", "Reset NC")

                    ' The NC reset is carried out through the controller's ResetProgram call, with
                    ' no checks beforehand.
                    nErrorCode = CType(m_objCommand, Lorvelio.Interop.LCMDAPI.INCLCommand).ResetProgram()
                    CheckErrorCode(nErrorCode, nMyNEOffset + 1, strMessage)
                End SyncLock

            Catch exception As Exception
                bolIsError = True
                AllExceptionHandler(strFxName, strFxEndTrace, exception, nMyNEOffset)
            Finally
                LogMessage(strFxName, strFxEndTrace, ApiLog.loggingRequestType.outHandler, bolIsError)
            End Try
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Set the override value in feedrate.
        ''' </summary>
        ''' <param name="intValue">Override value 0 - 200</param>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Private Sub SetFeedrateOverride(ByVal intValue As Integer)
            Const strFxName As String = "SetFeedrateOverride"
            ' Base 3040; 3041 goes with the controller return code.
            Const nMyNEOffset As Integer = 3040
            Dim nErrorCode As Integer

            Dim strAdditionalFxName As String = ""
            Dim bolIsError As Boolean = False

            Dim strMessage As String
            Dim strFxEndTrace As String

            Try
                ' Lock this input code to avoid consecutive MDI calls.
                SyncLock m_objLock
                    strFxEndTrace &= "("
                    strFxEndTrace &= String.Format("intValue {0}", intValue.ToString())
                    strFxEndTrace &= ") - "

                    strMessage = String.Format("set feedrate override value = {0}", intValue.ToString())

                    ' The code does not range-check intValue here. A value outside -32768 to 32767
                    ' makes CShort throw OverflowException, which the catch block reports with
                    ' 3040; any value inside that range goes to the controller as given.
                    nErrorCode = CType(m_objCommand, Lorvelio.Interop.LCMDAPI.INCLCommand).put_FeedrateOverride(CShort(intValue))
                    CheckErrorCode(nErrorCode, nMyNEOffset + 1, strMessage)
                End SyncLock

            Catch exception As Exception
                bolIsError = True
                AllExceptionHandler(strFxName, strFxEndTrace, exception, nMyNEOffset)
            Finally
                LogMessage(strFxName, strFxEndTrace, ApiLog.loggingRequestType.outHandler, bolIsError)
            End Try
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Set the override value in spindle rate.
        ''' </summary>
        ''' <param name="intValue">Override value</param>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Private Sub SetSpindlerateOverride(ByVal intValue)
            Const strFxName As String = "SetSpindlerateOverride"
            ' Base 3050; 3051 goes with the controller return code.
            Const nMyNEOffset As Integer = 3050
            Dim nErrorCode As Integer

            Dim strAdditionalFxName As String = ""
            Dim bolIsError As Boolean = False

            Dim strMessage As String
            Dim strFxEndTrace As String

            Try
                ' Lock this input code to avoid consecutive MDI calls.
                SyncLock m_objLock
                    strFxEndTrace &= "("
                    ' The trace and the message both come from intValue.ToString(), so they show
                    ' the argument before any conversion.
                    strFxEndTrace &= String.Format("intValue {0}", intValue.ToString())
                    strFxEndTrace &= ") - "

                    strMessage = String.Format("set spindle rate override value = {0}", intValue.ToString())

                    ' CShort converts the argument at call time. If the value cannot be converted
                    ' or lies outside the Short range, it throws, and the catch block reports it
                    ' with 3050.
                    nErrorCode = CType(m_objCommand, Lorvelio.Interop.LCMDAPI.INCLCommand).put_SpindlerateOverride(CShort(intValue))
                    CheckErrorCode(nErrorCode, nMyNEOffset + 1, strMessage)
                End SyncLock

            Catch exception As Exception
                bolIsError = True
                AllExceptionHandler(strFxName, strFxEndTrace, exception, nMyNEOffset)
            Finally
                LogMessage(strFxName, strFxEndTrace, ApiLog.loggingRequestType.outHandler, bolIsError)
            End Try
        End Sub
#End Region
    End Class

End Namespace
