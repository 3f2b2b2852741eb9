' Reads the spindle override, actual, nominal and commanded rates and the spindle load from the
' controller, and writes the data unit and the commanded rate. Apart from SetDataUnit, which
' delegates to SetUnit, each method holds m_objBaseLock for its whole run and builds a log prefix
' from its arguments and the subsystem enum name. It checks any input range, makes one get, set or
' add call on m_objApi against m_nSubSystem and hands the status to CheckErrorCode. Exceptions go
' to one Catch that calls AllExceptionHandler. The Finally logs at logGet for reads and at logSet
' for writes.
Imports Lorvelio.FlexNet
Imports Lorvelio.CGDATAPI.Enumerations

Namespace DataAPI

    ''' <summary>
    ''' Keeps no values between calls; each method goes to the controller directly, using the
    ''' subsystem fields set in the constructor.
    ''' </summary>
    Public Class CSpindle
        Inherits CBase

        Public Sub New()
            MyBase.New(CSPINDLE_CLASS_ID, "CSpindle")

            'Current physical subsystem wiil be index 6
            m_intCurrentSubSystem = SubSystemEnum.SubSystem4
            ' Same subsystem choice as CSpec. Reads and writes pass m_nSubSystem, while the log
            ' text shows the enum name taken from m_intCurrentSubSystem, for example Subsystem
            ' SubSystem4.
            m_nSubSystem = GetSubSystem(SubSystemEnum.SubSystem4)

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' Function    :   GetSpindlerateOverride
        ''' 
        ''' Description :   This method gets the override.
        ''' 
        ''' Parameters  :   N/A
        ''' 
        ''' Returns     :   spindle speed override
        ''' 
        ''' Notes       :   
        ''' -----------------------------------------------------------------------------
        ''' <GUID()> _
        ''' <Description> _
        ''' Returns the Spindle Speed Override.
        ''' </Description> _
        Public Function GetSpindlerateOverride() As Integer

            ' The lock covers the read and the Finally logging, so calls sharing m_objBaseLock run
            ' one at a time.
            SyncLock m_objBaseLock

                Dim nRc As Short
                Dim sRc As Short
                ' The override arrives as a Short and is widened to Integer on return, so the
                ' result always lies between -32768 and 32767; no scaling is applied.
                Dim nValue As Short
                Dim strProcedureName As String
                Dim strApiLogData As String
                Dim strDesc As String
                Dim strErrorGuide As String
                Dim strParamIn As String
                Dim strParamOut As String
                Dim strMessage As String
                Dim bErr As Boolean

                strParamIn = ""
                strMessage = ""
                strParamOut = ""
                strDesc = ""
                strProcedureName = "GetSpindlerateOverride"
                nValue = 0
                bErr = False

                Try
                    strParamIn &= "("
                    ' Parameter list

                    strParamIn &= ") - "
                    ' GetName turns the stored enum value into its member name for the log,
                    ' whereas CSpec logs the mapped m_nSubSystem value.
                    strParamIn &= (String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem)))

                    strApiLogData = strProcedureName & strParamIn

                    ' Both index arguments are 0 and the subsystem is m_nSubSystem; nValue is read
                    ' back afterwards as the result.
                    sRc = m_objApi.GetSInt(STWCHANGEENUMERATION_ID_SPINDLE_RATE_OVERRIDE, _
                                            0, 0, nValue, m_nSubSystem)

                    CheckErrorCode(sRc, strApiLogData)

                Catch ex As Exception

                    ' nValue is 0 if the failure came before the read; after the read it holds
                    ' whatever the read left there, and that is what the Finally logs.
                    bErr = True
                    Call AllExceptionHandler(strProcedureName, strParamIn, ex)

                Finally

                    strMessage &= String.Format("Return: {0} ", nValue)

                    Call LogMessage(strProcedureName, _
                                     strParamIn, _
                                     strMessage, _
                                     LoggingLevelEnum.logGet, _
                                     bErr)
                End Try

                ' Widened from Short to the declared Integer result.
                Return nValue
            End SyncLock
        End Function

        ''' -----------------------------------------------------------------------------
        ''' Function    :   GetActualSpindlerate
        ''' 
        ''' Description :   This method returns the actual spindle speed.
        ''' 
        ''' Parameters  :   N/A
        ''' 
        ''' Returns     :   Spindle speed
        ''' 
        ''' Notes       :   
        ''' -----------------------------------------------------------------------------
        ''' <GUID()> _
        ''' <Description> _
        ''' Returns the Actual Spindle Speed.
        ''' </Description> _
        Public Function GetActualSpindlerate() As Integer

            SyncLock m_objBaseLock

                ' Not explicitly initialised; Visual Basic starts a Short local at 0, so a failure
                ' before the read logs and returns 0, like the override read.
                Dim nValue As Short
                Dim sRc As Short
                Dim strProcedureName As String
                Dim strApiLogData As String
                Dim strDesc As String
                Dim strErrorGuide As String
                Dim strParamIn As String
                Dim strParamOut As String
                Dim strMessage As String
                Dim bErr As Boolean

                strParamIn = ""
                strMessage = ""
                strParamOut = ""
                strDesc = ""
                strProcedureName = "GetActualSpindlerate"
                bErr = False

                Try
                    strParamIn &= "("

                    ' Parameter list

                    strParamIn &= ") - "
                    strParamIn &= (String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem)))

                    strApiLogData = strProcedureName & strParamIn

                    ' Same shape as the override read, on the actual spindle rate item; the Short
                    ' is widened to Integer on return.
                    sRc = m_objApi.GetSInt(STWCHANGEENUMERATION_ID_ACTUAL_SPINDLERATE, _
                                            0, 0, nValue, m_nSubSystem)

                    CheckErrorCode(sRc, strApiLogData)

                Catch ex As Exception
                    bErr = True
                    Call AllExceptionHandler(strProcedureName, strParamIn, ex)
                Finally

                    strMessage &= String.Format("Return: {0} ", nValue)

                    Call LogMessage(strProcedureName, _
                                      strParamIn, _
                                      strMessage, _
                                      LoggingLevelEnum.logGet, _
                                      bErr)
                End Try

                Return nValue
            End SyncLock
        End Function


        ''' -----------------------------------------------------------------------------
        ''' Function    :   GetSpindleSurfaceSpeed()
        ''' 
        ''' Description :   This method returns the surface speed in feet per minute.
        ''' 
        ''' Parameters  :   
        ''' 
        ''' Returns     :   surface speed
        ''' 
        ''' Notes       :  
        ''' -----------------------------------------------------------------------------
        ''' <GUID()> _
        ''' <Description> _
        ''' Gets Spindle Surface Speed.
        ''' </Description> _
        Public Function GetSpindleSurfaceSpeed() As Integer

            SyncLock m_objBaseLock

                Dim sRc As Short
                Dim strProcedureName As String
                ' Raw value from the nominal spindle speed item before conversion; intValue holds
                ' the converted figure that is logged and returned.
                Dim intMetricValue As Integer
                Dim intValue As Integer
                Dim strApiLogData As String
                Dim strDesc As String
                Dim strErrorGuide As String
                Dim strParamIn As String
                Dim strParamOut As String
                Dim strMessage As String
                Dim bErr As Boolean

                strParamIn = ""
                strMessage = ""
                strParamOut = ""
                strDesc = ""
                strProcedureName = "GetSpindleSurfaceSpeed"
                bErr = False

                Try
                    strParamIn &= "("
                    ' Parameter list
                    strParamIn &= ") - "
                    strParamIn &= (String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem)))

                    strApiLogData = strProcedureName & strParamIn

                    ' GetInt rather than GetSInt, so the raw value is a full Integer and not
                    ' limited to the Short range the rate reads use.
                    sRc = m_objApi.GetInt(STWCHANGEENUMERATION_ID_NOMINAL_SPINDLE_SPEED, _
                                            0, 0, intMetricValue, m_nSubSystem)

                    CheckErrorCode(sRc, strApiLogData)

                    ' Converts only after CheckErrorCode accepts the status; if either step
                    ' raises, intValue keeps its default 0, which is then logged and, after a
                    ' handled failure, returned.
                    intValue = ConvertMetricToFeet(intMetricValue)

                Catch ex As Exception
                    bErr = True
                    Call AllExceptionHandler(strProcedureName, strParamIn, ex)
                Finally
                    ' Logs the converted figure, not the raw value from GetInt.
                    strMessage &= String.Format("Return: {0} ", intValue)
                    Call LogMessage(strProcedureName, _
                                     strParamIn, _
                                     strMessage, _
                                     LoggingLevelEnum.logGet, _
                                     bErr)
                End Try

                Return intValue
            End SyncLock
        End Function

        ''' -----------------------------------------------------------------------------
        ''' Function    :   GetSpindleLoad
        ''' 
        ''' Description :   This method returns spindle percentage load.
        ''' 
        ''' Parameters  :   N/A
        ''' 
        ''' Returns     :   Spindle load percentage
        ''' 
        ''' Notes       :   
        ''' -----------------------------------------------------------------------------
        ''' <GUID()> _
        ''' <Description> _
        ''' Returns the Spindle's Load Percentage.
        ''' </Description> _
        Public Function GetSpindleLoad() As Double

            SyncLock m_objBaseLock

                ' The load is a Double parsed from text, unlike the Short rate reads.
                Dim nValue As Double
                Dim sRc As Short
                Dim strProcedureName As String
                Dim strValue As String
                Dim strApiLogData As String
                Dim strDesc As String
                Dim strErrorGuide As String
                Dim strParamIn As String
                Dim strParamOut As String
                Dim strMessage As String
                Dim bErr As Boolean

                strParamIn = ""
                strMessage = ""
                strParamOut = ""
                strDesc = ""
                strProcedureName = "GetSpindleLoad"
                strValue = "0.0"
                ' nValue starts at 0 and strValue as the text 0.0, so a failure before the parse
                ' logs and returns 0.
                nValue = 0
                bErr = False

                Try
                    strParamIn &= "("
                    ' Parameter list
                    strParamIn &= ") - "
                    strParamIn &= (String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem)))

                    strApiLogData = strProcedureName & strParamIn

                    ' The load comes back as a string; this read passes 23 as the fourth argument
                    ' where the registration reads in CSpec pass 0, and it carries m_nSubSystem
                    ' like the other spindle reads.
                    sRc = m_objApi.GetByString(STWCHANGEENUMERATION_ID_SPINDLE_LOAD_PERCENTAGE, _
                                                0, 0, 23, _
                                                strValue, m_nSubSystem)

                    CheckErrorCode(sRc, strApiLogData)

                    ' CDbl parses with the current culture: under one that uses a period as
                    ' decimal separator, 37.5 becomes 37.5. Text that is not a number raises
                    ' InvalidCastException, which the Catch handles with nValue still 0.
                    nValue = CDbl(strValue)

                Catch ex As Exception
                    bErr = True
                    Call AllExceptionHandler(strProcedureName, strParamIn, ex)
                Finally

                    strMessage &= String.Format("Return: {0} ", nValue)

                    Call LogMessage(strProcedureName, _
                                     strParamIn, _
                                     strMessage, _
                                     LoggingLevelEnum.logGet, _
                                     bErr)
                End Try
                Return nValue
            End SyncLock
        End Function

        ''' -----------------------------------------------------------------------------
        ''' Function    :   GetCommandSpindlerate
        ''' 
        ''' Description :   This method returns RPM used when executing an S code.
        ''' 
        ''' Parameters  :   N/A
        ''' 
        ''' Returns     :   Spindle speed
        ''' 
        ''' Notes       :   
        ''' -----------------------------------------------------------------------------
        ''' <GUID()> _
        ''' <Description> _
        ''' Returns the RPM to use while executing the S code.
        ''' </Description> _
        Public Function GetCommandSpindlerate() As Integer

            ' Same read, log and error pattern as the other rate reads.
            SyncLock m_objBaseLock

                Dim nValue As Short
                Dim sRc As Short
                Dim strProcedureName As String
                Dim strApiLogData As String
                Dim strDesc As String
                Dim strErrorGuide As String
                Dim strParamIn As String
                Dim strParamOut As String
                Dim strMessage As String
                Dim bErr As Boolean

                strParamIn = ""
                strMessage = ""
                strParamOut = ""
                strDesc = ""
                strProcedureName = "GetCommandSpindlerate"
                bErr = False

                Try
                    strParamIn &= "("
                    ' Parameter list
                    strParamIn &= ") - "
                    strParamIn &= (String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem)))

                    strApiLogData = strProcedureName & strParamIn

                    ' Reads the commanded rate from the SPIN_CMD item, a different item id from
                    ' the setup index that SetCommandSpindlerate and AddCommandSpindlerate write.
                    sRc = m_objApi.GetSInt(STWCHANGEENUMERATION_ID_SPIN_CMD, _
                                            0, 0, nValue, m_nSubSystem)

                    CheckErrorCode(sRc, strApiLogData)

                Catch ex As Exception
                    bErr = True
                    Call AllExceptionHandler(strProcedureName, strParamIn, ex)
                Finally
                    ' Logs the commanded rate exactly as read; reads apply no range check.
                    strMessage &= String.Format("Return: {0} ", nValue)

                    Call LogMessage(strProcedureName, _
                                     strParamIn, _
                                     strMessage, _
                                     LoggingLevelEnum.logGet, _
                                     bErr)
                End Try

                Return nValue
            End SyncLock
        End Function


        ''' -----------------------------------------------------------------------------
        ''' Procedure   :   SetDataUnit
        ''' 
        ''' Description :   This method selects metric or inch mode
        ''' 
        ''' Parameters  :   enValue = Metric of inch
        ''' 
        ''' Notes       :   The valid range is: DataUnit: Metric, Inch
        ''' -----------------------------------------------------------------------------
        ''' <GUID()> _
        ''' <Description> _
        ''' Sets the DataUnit value.
        ''' </Description> _
        Public Sub SetDataUnit(ByVal enValue As DataUnitEnum)

            ' Holds the lock even though no API call is made directly here; SetUnit runs under it.
            SyncLock m_objBaseLock
                Dim bErr As Boolean
                ' Holds the enum as an Integer for the name lookup in the log text.
                Dim nValue As Integer
                Dim strProcedureName As String
                Dim strApiLogData As String
                Dim strDesc As String
                Dim strErrorGuide As String
                Dim strParamIn As String
                Dim strParamOut As String
                Dim strMessage As String

                strParamIn = ""
                strMessage = ""
                strParamOut = ""
                strDesc = ""
                bErr = False
                strProcedureName = "SetDataUnit"

                'Value of enumeration variable
                nValue = enValue

                Try

                    'Log message
                    strParamIn &= "("
                    ' GetName returns the member name for a defined value and Nothing for an
                    ' undefined one, which String.Format writes as empty text, so an out-of-range
                    ' unit still produces a log prefix.
                    strParamIn &= (String.Format("enValue {0}", [Enum].GetName(GetType(DataUnitEnum), nValue)))
                    strParamIn &= ") - "

                    ' Unlike the other methods, this prefix carries no subsystem.
                    strApiLogData = String.Format("{0}{1}", strProcedureName, strParamIn)

                    ' SetUnit does the work and reports success as a Boolean; what counts as a
                    ' valid unit is decided there. A False result is handed to ThrowNE inside the
                    ' Try, so anything it raises is caught and logged as a failure.
                    If SetUnit(enValue) = False Then

                        strDesc = String.Format("{0}", "Invalid data unit")

                        ThrowNE(strApiLogData, strDesc)
                    End If

                Catch ex As Exception
                    bErr = True
                    Call AllExceptionHandler(strProcedureName, strParamIn, ex)
                Finally
                    ' strMessage is never filled in the set methods, so their log lines carry only
                    ' the parameters and the bErr flag, at logSet level.
                    Call LogMessage(strProcedureName, _
                                    strParamIn, _
                                     strMessage, _
                                     LoggingLevelEnum.logSet, _
                                     bErr)
                End Try
            End SyncLock
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' Property    :   SetCommandSpindlerate
        ''' 
        ''' Description :   This property sets RPM  used when executing an S command.
        ''' 
        ''' Parameters  :   intvalue = Spindle speed
        ''' 
        ''' Notes       :   The valid range is: 0 to 30000
        ''' -----------------------------------------------------------------------------
        ''' <GUID()> _
        ''' <Description> _
        ''' Sets the RPM used when executing an S-Command.
        ''' </Description> _
        Public Sub SetCommandSpindlerate(ByVal intValue As Integer)

            ' Same lock and logging pattern as the reads; the Finally logs at logSet and no return
            ' value is recorded.
            SyncLock m_objBaseLock
                Dim bErr As Boolean
                Dim nRc As Short
                Dim strProcedureName As String
                Dim strApiLogData As String
                Dim strDesc As String
                Dim strErrorGuide As String
                Dim strParamIn As String
                Dim strParamOut As String
                Dim strMessage As String

                strParamIn = ""
                strMessage = ""
                strParamOut = ""
                strDesc = ""
                bErr = False
                strProcedureName = "SetCommandSpindlerate"

                Try

                    'Log message
                    strParamIn &= "("
                    strParamIn &= (String.Format("intValue {0}", intValue))

                    strParamIn &= ") - "

                    ' The prefix reads like SetCommandSpindlerate(intValue 1500) - Subsystem
                    ' SubSystem4.
                    strParamIn &= (String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem)))

                    strApiLogData = String.Format("{0}{1}", strProcedureName, strParamIn)

                    ' The range is checked on the Integer before CShort, and 30000 is below the
                    ' Short maximum of 32767, so an accepted value always converts without
                    ' overflow; 40000, for example, is refused here rather than failing in the
                    ' cast.
                    If (intValue < 0 Or intValue > 30000) Then

                        strDesc = String.Format("Input value is out of range.")

                        ' Range failures here go through ThrowAE, whereas the argument checks in
                        ' CSpec and SetDataUnit use ThrowNE.
                        ThrowAE(strApiLogData, strDesc)
                    End If

                    ' The commanded speed item is written through
                    ' SPINDLE_COMMAND_SPEED_RATE_SETUP_MAJOR_INDEX, the same item
                    ' AddCommandSpindlerate adds to.
                    nRc = m_objApi.SetSInt(SPINDLE_COMMAND_SPEED_RATE_SETUP_MAJOR_INDEX, _
                                            0, 0, CShort(intValue), m_nSubSystem)

                    ' The status from SetSInt is checked the same way as the reads; if
                    ' CheckErrorCode raises, the failure is logged with bErr set.
                    CheckErrorCode(nRc, strApiLogData)

                Catch ex As Exception
                    bErr = True
                    Call AllExceptionHandler(strProcedureName, strParamIn, ex)
                Finally
                    Call LogMessage(strProcedureName, _
                                    strParamIn, _
                                     strMessage, _
                                     LoggingLevelEnum.logSet, _
                                     bErr)
                End Try
            End SyncLock
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' Procedure   :   AddCommandSpindlerate
        ''' 
        ''' Description :   This property adds RPM to the S command RPM.
        ''' 
        ''' Parameters  :   RPM to be incremented.
        ''' 
        ''' Notes       :   The valid range is: 0 to 30000
        ''' -----------------------------------------------------------------------------
        ''' <GUID()> _
        ''' <Description> _
        ''' Adds RPM to the S-Command RPM.
        ''' </Description> _
        Public Sub AddCommandSpindlerate(ByVal intValue As Integer)

            ' Mirrors SetCommandSpindlerate step for step; only the API call differs.
            SyncLock m_objBaseLock
                Dim bErr As Boolean
                Dim nRc As Short
                Dim strProcedureName As String
                Dim strApiLogData As String
                Dim strDesc As String
                Dim strErrorGuide As String
                Dim strParamIn As String
                Dim strParamOut As String
                Dim strMessage As String

                strParamIn = ""
                strMessage = ""
                strParamOut = ""
                strDesc = ""
                bErr = False
                strProcedureName = "AddCommandSpindlerate"

                Try
                    'Log message
                    strParamIn &= "("
                    strParamIn &= (String.Format("intValue {0}", intValue))

                    strParamIn &= ") - "

                    strParamIn &= (String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem)))

                    strApiLogData = String.Format("{0}{1}", strProcedureName, strParamIn)

                    ' Negative increments are refused, and the 30000 bound applies to the
                    ' increment passed in, not to the commanded value that results after AddSInt.
                    If (intValue < 0 Or intValue > 30000) Then

                        strDesc = String.Format("Input value is out of range.")

                        ThrowAE(strApiLogData, strDesc)
                    End If

                    ' Uses AddSInt where SetCommandSpindlerate uses SetSInt, with the same item,
                    ' indexes and subsystem; an increment of 250 is sent as the Short 250.
                    nRc = m_objApi.AddSInt(SPINDLE_COMMAND_SPEED_RATE_SETUP_MAJOR_INDEX, _
                                            0, 0, CShort(intValue), m_nSubSystem)

                    CheckErrorCode(nRc, strApiLogData)


                Catch ex As Exception
                    bErr = True
                    Call AllExceptionHandler(strProcedureName, strParamIn, ex)
                Finally
                    ' Logs at logSet, with bErr set if validation, the add or the status check
                    ' failed.
                    Call LogMessage(strProcedureName, _
                                    strParamIn, _
                                     strMessage, _
                                     LoggingLevelEnum.logSet, _
                                     bErr)
                End Try
            End SyncLock
        End Sub

    End Class

End Namespace
