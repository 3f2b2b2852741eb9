' Reads specific-code bits and the machine registration text from the controller through m_objApi,
' and returns them as Booleans or split-out strings. Apart from GetControlType, which defers to
' CBase, each public method takes m_objBaseLock for its whole run. It builds a log prefix from its
' name, arguments and m_nSubSystem, checks argument ranges, makes one API read and passes the
' status code to CheckErrorCode before decoding the value. Any exception on that path goes to a
' single Catch that calls AllExceptionHandler. The Finally then writes one logGet line with the
' return value, whether the call succeeded or not.
Option Explicit On
Imports Lorvelio.FlexNet
Imports Lorvelio.CGDATAPI.Enumerations

Namespace DataAPI

    ''' <summary>
    ''' Declares no fields of its own; the lock, API handle, subsystem fields and helper methods it
    ''' uses all come from outside this class.
    ''' </summary>
    Public Class CSpec
        Inherits CBase

        ''' <summary>
        ''' Registers the class id and name with CBase first, then selects SubSystem4, so every
        ''' method below works against that one subsystem.
        ''' </summary>
        Public Sub New()
            MyBase.New(CSPEC_CLASS_ID, "CSpec")

            'Current physical subsystem wiil be index 6
            m_intCurrentSubSystem = SubSystemEnum.SubSystem4
            ' m_intCurrentSubSystem keeps the enum value and m_nSubSystem holds what GetSubSystem
            ' maps it to; this class writes m_nSubSystem into every log prefix and passes it to
            ' the B spec code read.
            m_nSubSystem = GetSubSystem(SubSystemEnum.SubSystem4)

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' Function    :   GetControlType
        ''' 
        ''' Description :   This method returns the control type.
        ''' 
        ''' Parameters  :   N/A
        ''' 
        ''' Returns     :   Control type
        ''' 
        ''' Notes       :   
        ''' -----------------------------------------------------------------------------
        ''' <GUID()> _
        ''' <Description> _
        ''' Returns the Control Type.
        ''' </Description> _
        Public Overloads Function GetControlType() As ControlTypeEnum
            ' Delegates straight to the CBase version and returns its result unchanged, with none
            ' of the locking or logging the other methods do.
            Return MyBase.GetControlType()
        End Function

        ''' -----------------------------------------------------------------------------
        ''' Function    :   GetSpecCode
        ''' 
        ''' Description :   This method returns the specific rust selected by bit.
        ''' 
        ''' Parameters  :   intSpecCodeIndex        Specific code index  (Input)
        '''                 intBit                  Bit                  (Input)
        ''' 
        ''' Returns     :   Value of the selected bit
        ''' 
        ''' Notes       :   1. Valid range for intSpecCodeIndex is 1 to 32.
        '''             :   2. Valid range for intBit is 0 to 7.
        ''' -----------------------------------------------------------------------------
        ''' <GUID()> _
        ''' <Description> _
        ''' Returns the Specific Code.
        ''' </Description> _
        Public Function GetSpecCode(ByVal intSpecCodeIndex As Integer, ByVal intBit As Integer) As Boolean

            ' The lock spans validation, the API read and the Finally logging, so calls sharing
            ' m_objBaseLock run one at a time and cannot interleave their reads.
            SyncLock m_objBaseLock

                ' bRc keeps its default of False unless the read returns exactly 1, so every
                ' failure path both logs and returns False.
                Dim bRc As Boolean
                Dim sRc As Short
                Dim strProcedureName As String
                Dim nValue As SByte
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
                strProcedureName = "GetSpecCode"
                bErr = False
                nValue = 0

                Try
                    strParamIn &= "("

                    ' Parameter list
                    strParamIn &= (String.Format("intSpecCodeIndex {0}", intSpecCodeIndex.ToString()))
                    strParamIn &= ",  "
                    strParamIn &= (String.Format("intBit {0}", intBit.ToString()))

                    strParamIn &= ") - "
                    ' The prefix reads like GetSpecCode(intSpecCodeIndex 3,  intBit 5) - Subsystem
                    ' followed by m_nSubSystem, and it is complete before validation, so rejected
                    ' calls are logged with the values the caller passed.
                    strParamIn &= (String.Format("Subsystem {0}", m_nSubSystem))

                    strApiLogData = strProcedureName & strParamIn

                    ' Validate input data
                    If intSpecCodeIndex < 1 Or intSpecCodeIndex > 32 Then
                        ' An index outside 1 to 32 is rejected before any API call; ThrowNE is
                        ' called inside the Try, so whatever it raises goes through the Catch and
                        ' the Finally like any other failure.
                        strDesc = String.Format("{0}", "Invalid Spec Code address index")
                        ThrowNE(strApiLogData, strDesc)
                    End If

                    If intBit < 0 Or intBit > 7 Then
                        strDesc = String.Format("{0}", "Invalid Spec Code bit index")
                        ThrowNE(strApiLogData, strDesc)
                    End If

                    ' The 1-based index becomes the 0-based one the API takes: index 1 reads entry
                    ' 0 and index 32 reads entry 31. The bit passes through unchanged, both values
                    ' fit Short after validation, and this read passes NC_COM as its last argument
                    ' rather than m_nSubSystem.
                    sRc = m_objApi.GetBit(STWCHANGEENUMERATION_ID_SPECIFIC_CODE, _
                                          CType(intSpecCodeIndex - 1, Short), _
                                          CType(intBit, Short), _
                                          nValue, NC_COM)

                    ' If CheckErrorCode raises on the status, nValue is never decoded and control
                    ' goes straight to the Catch.
                    CheckErrorCode(sRc, strApiLogData)

                    ' Only 0 and 1 map to a Boolean; any other reply, such as 2 or -1, is reported
                    ' with the value in the message.
                    If nValue = 0 Then
                        bRc = False
                    ElseIf nValue = 1 Then
                        bRc = True
                    Else
                        strDesc = String.Format(String.Format("Invalid spec code return value {0}", nValue.ToString))
                        ThrowNE(strApiLogData, strDesc)
                    End If

                Catch ex As Exception

                    ' Every path into this Catch leaves bRc False, because it becomes True only as
                    ' the last step of a successful read; bErr marks the log line as a failure.
                    bErr = True
                    Call AllExceptionHandler(strProcedureName, strParamIn, ex)

                Finally

                    ' Runs on success and failure alike, so each call reaches LogMessage once with
                    ' text such as Return: True.
                    strMessage &= String.Format("Return: {0} ", bRc)

                    Call LogMessage(strProcedureName, _
                                     strParamIn, _
                                     strMessage, _
                                     LoggingLevelEnum.logGet, _
                                     bErr)
                End Try

                ' On success this is the decoded bit; if AllExceptionHandler returns instead of
                ' raising, the caller gets False.
                Return bRc
            End SyncLock
        End Function

        ''' -----------------------------------------------------------------------------
        ''' Function    :   GetBSpecCode
        ''' 
        ''' Description :   This method returns the specific rust selected by bit.
        ''' 
        ''' Parameters  :   intSpecCodeIndex        Specific code index  (Input)
        '''                 intBit                  Bit                  (Input)
        ''' 
        ''' Returns     :   Value of the selected bit
        ''' 
        ''' Notes       :   1. Valid range for intSpecCodeIndex is 1 to 32.
        '''             :   2. Valid range for intBit is 0 to 7.
        ''' -----------------------------------------------------------------------------
        ''' <GUID()> _
        ''' <Description> _
        ''' Returns the Specific Code byte.
        ''' </Description> _
        Public Function GetBSpecCode(ByVal intSpecCodeIndex As Integer, ByVal intBit As Integer) As Boolean

            ' Follows the same lock, validation, error and logging pattern as GetSpecCode; the
            ' differences are the API item, the flattened index and the subsystem argument.
            SyncLock m_objBaseLock

                Dim bRc As Boolean
                Dim sRc As Short
                Dim strProcedureName As String
                Dim nValue As SByte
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
                strProcedureName = "GetBSpecCode"
                bErr = False
                nValue = 0

                Try
                    strParamIn &= "("

                    ' Parameter list
                    strParamIn &= (String.Format("intSpecCodeIndex {0}", intSpecCodeIndex.ToString()))
                    strParamIn &= ",  "
                    strParamIn &= (String.Format("intBit {0}", intBit.ToString()))

                    strParamIn &= ") - "
                    ' The log prefix is finished here, before the index parameter is overwritten
                    ' below, so the log shows the caller's 1-based index rather than the flat
                    ' value sent to the API.
                    strParamIn &= (String.Format("Subsystem {0}", m_nSubSystem))

                    strApiLogData = strProcedureName & strParamIn

                    ' Validate input data
                    If intSpecCodeIndex < 1 Or intSpecCodeIndex > 32 Then
                        ' Same 1 to 32 and 0 to 7 limits as GetSpecCode, checked on the caller's
                        ' values before any arithmetic.
                        strDesc = String.Format("{0}", "Invalid B Spec Code address index")
                        ThrowNE(strApiLogData, strDesc)
                    End If

                    If intBit < 0 Or intBit > 7 Then
                        strDesc = String.Format("{0}", "Invalid B Spec Code bit index")
                        ThrowNE(strApiLogData, strDesc)
                    End If

                    ' Flattens entry and bit into one position, eight per entry: index 1 bit 0
                    ' gives 0, index 3 bit 5 gives (3 - 1) * 8 + 5 = 21, and index 32 bit 7 gives
                    ' 255, so the result fits the Short cast below.
                    intSpecCodeIndex = ((intSpecCodeIndex - 1) * 8) + intBit

                    ' Reads with GetByte on the B spec code item, passing the flattened position,
                    ' the bit again and m_nSubSystem rather than NC_COM; nValue is then decoded
                    ' below.
                    sRc = m_objApi.GetByte(STWCHANGEENUMERATION_ID_B_SPECIFIC_CODE, _
                                           CType(intSpecCodeIndex, Short), _
                                           CType(intBit, Short), _
                                           nValue, m_nSubSystem)

                    CheckErrorCode(sRc, strApiLogData)

                    ' As in GetSpecCode, only 0 or 1 is a valid reply; any other value is reported
                    ' with the value in the message and leaves bRc False.
                    If nValue = 0 Then
                        bRc = False
                    ElseIf nValue = 1 Then
                        bRc = True
                    Else
                        strDesc = String.Format(String.Format("Invalid B spec code return value {0}", nValue.ToString))
                        ThrowNE(strApiLogData, strDesc)
                    End If

                Catch ex As Exception

                    bErr = True
                    Call AllExceptionHandler(strProcedureName, strParamIn, ex)

                Finally

                    strMessage &= String.Format("Return: {0} ", bRc)

                    Call LogMessage(strProcedureName, _
                                     strParamIn, _
                                     strMessage, _
                                     LoggingLevelEnum.logGet, _
                                     bErr)
                End Try

                Return bRc
            End SyncLock
        End Function

        ''' -----------------------------------------------------------------------------
        ''' Function    :   GetMachineSerialNumber
        ''' 
        ''' Description :   This method returns the machine serial number.
        ''' 
        ''' Parameters  :   N/A
        ''' 
        ''' Returns     :   Machine serial number
        ''' 
        ''' Notes       :   
        ''' -----------------------------------------------------------------------------
        ''' <GUID()> _
        ''' <Description> _
        ''' Returns the Machine Serial Number.
        ''' </Description> _
        Public Function GetMachineSerialNumber() As String

            ' Same locking and logging pattern as the spec code reads, but with no inputs to
            ' validate.
            SyncLock m_objBaseLock

                Dim bRc As Boolean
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
                strProcedureName = "GetMachineSerialNumber"
                ' strValue serves as the API receiver, the log value and the result; it starts
                ' empty, so a call that fails before the read returns and logs an empty string.
                strValue = ""
                bErr = False

                Try
                    strParamIn &= "("

                    ' Parameter list

                    strParamIn &= ") - "
                    ' With no parameters the prefix is just GetMachineSerialNumber() - Subsystem
                    ' followed by m_nSubSystem.
                    strParamIn &= (String.Format("Subsystem {0}", m_nSubSystem))

                    strApiLogData = strProcedureName & strParamIn

                    ' Reads the whole registration text as one string, passing 0 for the three
                    ' numeric arguments and NC_COM last; GetMachineName makes the identical read
                    ' and keeps a different part.
                    sRc = m_objApi.GetByString(STWCHANGEENUMERATION_ID_MACHINE_REGISTRATION, _
                                               0, 0, 0, _
                                               strValue, NC_COM)

                    CheckErrorCode(sRc, strApiLogData)

                    ' Visual Basic's Split on a single space: consecutive spaces yield empty
                    ' elements that count toward the length tested next.
                    Dim strArrValue() As String = Split(strValue, " ")

                    ' Only a reply of exactly two parts yields a serial number, taken from the
                    ' second: A 1234 returns 1234, while a single part or three parts such as A B
                    ' C return an empty string.
                    If (strArrValue.Length = 2) Then
                        strValue = strArrValue(1)
                    Else
                        strValue = ""
                    End If

                Catch ex As Exception

                    bErr = True
                    Call AllExceptionHandler(strProcedureName, strParamIn, ex)

                Finally

                    strMessage &= String.Format("Return: {0} ", strValue)

                    Call LogMessage(strProcedureName, _
                                     strParamIn, _
                                     strMessage, _
                                     LoggingLevelEnum.logGet, _
                                     bErr)
                End Try

                Return strValue
            End SyncLock
        End Function

        ''' -----------------------------------------------------------------------------
        ''' Function    :   GetMachineName
        ''' 
        ''' Description :   This method returns the machine name.
        ''' 
        ''' Parameters  :   N/A
        ''' 
        ''' Returns     :   Machine name
        ''' 
        ''' Notes       :   
        ''' -----------------------------------------------------------------------------
        ''' <GUID()> _
        ''' <Description> _
        ''' Returns the Machine Name.
        ''' </Description> _
        Public Function GetMachineName() As String

            ' Identical in structure to GetMachineSerialNumber; only the part kept from the split
            ' differs.
            SyncLock m_objBaseLock

                Dim bRc As Boolean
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
                strProcedureName = "GetMachineName"
                strValue = ""
                bErr = False

                Try
                    strParamIn &= "("

                    ' Parameter list

                    strParamIn &= ") - "
                    strParamIn &= (String.Format("Subsystem {0}", m_nSubSystem))

                    strApiLogData = strProcedureName & strParamIn

                    sRc = m_objApi.GetByString(STWCHANGEENUMERATION_ID_MACHINE_REGISTRATION, _
                                               0, 0, 0, _
                                               strValue, NC_COM)

                    CheckErrorCode(sRc, strApiLogData)

                    Dim strArrValue() As String = Split(strValue, " ")
                    ' The name needs no exact part count: A 1234 and A B C both return A. A reply
                    ' that starts with a space returns an empty name, since Split then puts an
                    ' empty element first.
                    If (strArrValue.Length >= 1) Then
                        strValue = strArrValue(0)
                    Else
                        strValue = ""
                    End If

                Catch ex As Exception

                    bErr = True
                    Call AllExceptionHandler(strProcedureName, strParamIn, ex)

                Finally

                    strMessage &= String.Format("Return: {0} ", strValue)

                    Call LogMessage(strProcedureName, _
                                     strParamIn, _
                                     strMessage, _
                                     LoggingLevelEnum.logGet, _
                                     bErr)
                End Try

                Return strValue
            End SyncLock
        End Function

    End Class

End Namespace
