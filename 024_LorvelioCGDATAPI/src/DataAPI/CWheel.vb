' Exposes the wheel data of one subsystem as typed getters and setters built on the m_objApi data
' object inherited from CBase. Nearly every public method locks m_objBaseLock, builds a
' "(arguments) - Subsystem Wheel" prefix, makes m_objApi calls keyed by a major index, a minor
' index and m_nSubSystem, passes each returned code to CheckErrorCode, sends any exception to
' AllExceptionHandler and logs its result through LogMessage in a Finally block. The constructor
' sets the two subsystem fields that every call after it depends on. GetWheelData builds a
' CWheelData by calling the private GetWheelDataValue once per field; that helper picks the read
' style and the conversion for each kind of value.
Imports Lorvelio.CGDATAPI.Enumerations

Namespace DataAPI
    ''' <summary>
    '''     Class for wheel feature
    ''' </summary>
    Public Class CWheel
        Inherits CBase

        Dim m_intMaxWheels As Integer

        ''' <summary>
        ''' Class constructor by default 
        ''' </summary>
        Public Sub New()
            ' The base class receives this class's id and name. VB requires MyBase.New to be the
            ' first statement of a constructor, so the two subsystem fields are set after it,
            ' before any other member can run.
            MyBase.New(CWHEEL_CLASS_ID, "CWheel")
            ' In this class m_intCurrentSubSystem only supplies the "Subsystem Wheel" text that
            ' the methods append to their log and error prefixes, through Enum.GetName on
            ' SubSystemEnum.
            m_intCurrentSubSystem = SubSystemEnum.Wheel
            ' m_nSubSystem holds what GetSubSystem returns for the wheel subsystem. It is the last
            ' argument of every m_objApi call below, so all reads and writes in this class go to
            ' that subsystem.
            m_nSubSystem = GetSubSystem(SubSystemEnum.Wheel)
        End Sub

        ''' <summary>
        ''' Gets the maximum number of wheel parts that can be registered.
        ''' </summary>
        ''' <returns>Returns the maximum number of wheels that can be registered</returns>
        Function GetMaxWheels() As Integer
            ' Every public method holds m_objBaseLock for its whole body, logging included. Calls
            ' on the same instance therefore never interleave their API requests or their log
            ' entries, and GetWheelData's many reads form one uninterrupted sequence.
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim nErrCode As Short = 0
                Dim strMethodName As String = "GetMaxWheels"
                Dim bErrorOccur As Boolean = False
                Dim nRet As Integer = 0

                Try
                    strMeth += "("
                    strMeth += ") - "
                    ' Because m_intCurrentSubSystem is Wheel, strMeth here becomes "() - Subsystem
                    ' Wheel" and strMessage becomes "GetMaxWheels() - Subsystem Wheel". The other
                    ' methods build their prefixes the same way, with their arguments placed
                    ' inside the parentheses.
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' This count comes from specification codes read through a fresh CSpec, not
                    ' from m_objApi, so m_nSubSystem plays no part in it and no API error code is
                    ' checked.
                    Dim cSpec As New CSpec

                    ' The first argument stays at 3 while the second is tried from 3 down to 0,
                    ' and the first code that is set decides the result as the second argument
                    ' plus one. For example, if (3, 3) is not set and (3, 2) is, the result is 3,
                    ' whatever (3, 1) and (3, 0) hold.
                    If cSpec.GetBSpecCode(3, 3) Then
                        nRet = 4
                    ElseIf cSpec.GetBSpecCode(3, 2) Then
                        nRet = 3
                    ElseIf cSpec.GetBSpecCode(3, 1) Then
                        nRet = 2
                    ElseIf cSpec.GetBSpecCode(3, 0) Then
                        ' Having only (3, 0) set and having none of the four set both give 1. On
                        ' the normal path the result is therefore always between 1 and 4.
                        nRet = 1
                    Else
                        'bSpec are disabled use default return value
                        nRet = 1
                    End If
                Catch ex As Exception
                    ' bErrorOccur is the only way the Catch block tells the Finally block that the
                    ' call failed, so LogMessage can mark the entry as an error.
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    ' Finally runs on both the success and the failure path, so the return value
                    ' is logged either way. After a failure it still holds whatever was assigned
                    ' before the exception, or 0 if nothing was.
                    strOutMessage += String.Format("Return = {0}", nRet)
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logGet, bErrorOccur)
                End Try
                Return nRet
            End SyncLock
        End Function

        ''' <summary>
        ''' Gets the maximum number of data items that can be registered for one wheel part
        ''' </summary>
        Function GetMaxWheelData() As Integer
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim nErrCode As Short = 0
                Dim strMethodName As String = "GetMaxWheelData"
                Dim bErrorOccur As Boolean = False
                Dim nRet As Integer = 0

                Try
                    strMeth += "("
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    ' strMessage, the method name joined to strMeth, is only handed to
                    ' CheckErrorCode. It is not logged; the Finally block logs strMethodName and
                    ' strMeth separately.
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' Both index arguments after the major index are 0 because this count is not
                    ' tied to a wheel data number, unlike the per-number reads in GetWheelType and
                    ' GetWheelShape. GetSInt writes the value into nRet.
                    nErrCode = m_objApi.GetSInt(WHEEL_MAX_WHEEL_DATA_MAJOR_INDEX, 0, 0, nRet, m_nSubSystem)
                    ' CheckErrorCode receives the API code together with the prefix, so any report
                    ' it makes names the method and the subsystem.
                    CheckErrorCode(nErrCode, strMessage)
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    strOutMessage += String.Format("Return = {0}", nRet)
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logGet, bErrorOccur)
                End Try
                Return nRet
            End SyncLock
        End Function

        ''' <summary>
        ''' Gets the type of wheel
        ''' </summary>
        ''' <param name="intWheelDataNumber">Wheel data No.</param>
        ''' <returns>
        ''' Any of the following wheel types:
        ''' <para>WheelTypeEnum.AngleWheel</para>
        ''' <para>WheelTypeEnum.InternalGrindingWheel</para>
        ''' <para>WheelTypeEnum.PlaneWheel</para>
        ''' </returns>
        Function GetWheelType(ByVal intWheelDataNumber As Integer) As WheelTypeEnum

            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim nErrCode As Short = 0
                Dim strMethodName As String = "GetWheelType"
                Dim bErrorOccur As Boolean = False
                ' The API returns the type as a Short in nWheelType. nRet is assigned only after
                ' that raw value matches a WheelTypeEnum member, so it keeps the enum's default of
                ' 0 if the read fails or the value is not one of the three listed.
                Dim nWheelType As Short = 0
                Dim nRet As WheelTypeEnum

                Try
                    strMeth += "("
                    ' The argument is written into the prefix as given, before the -1 adjustment.
                    ' For data number 2 the prefix is "GetWheelType(intWheelDataNumber 2) -
                    ' Subsystem Wheel".
                    strMeth += String.Format("intWheelDataNumber {0}", intWheelDataNumber.ToString())
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' The wheel data number is turned into a minor index by subtracting 1, so data
                    ' number 1 reads index 0 and a caller passing 0 sends -1 to the API.
                    ' GetWheelShape and GetWheelData subtract in the same way, so all three
                    ' address the same entry for the same number.
                    nErrCode = m_objApi.GetSInt(WHEEL_TYPE_MAJOR_INDEX, intWheelDataNumber - 1, 0, nWheelType, m_nSubSystem)
                    CheckErrorCode(nErrCode, strMessage)

                    ' The raw Short is compared with each member in turn rather than cast. Only
                    ' the three listed types can come back, and every other code goes to Case
                    ' Else.
                    Select Case nWheelType
                        Case WheelTypeEnum.AngleWheel
                            nRet = WheelTypeEnum.AngleWheel

                        Case WheelTypeEnum.InternalGrindingWheel
                            nRet = WheelTypeEnum.InternalGrindingWheel

                        Case WheelTypeEnum.PlaneWheel
                            nRet = WheelTypeEnum.PlaneWheel

                        ' The NotSupportedException is thrown inside the Try, so the same Catch
                        ' handles it as an API failure. The entry is logged with bErrorOccur set
                        ' and with nRet still at its default.
                        Case Else
                            'not handle here raise exception
                            Throw New NotSupportedException(String.Format("Invalid wheel type  = {0}", nWheelType.ToString))
                    End Select

                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    ' String.Format formats the enum through its ToString, so the log shows the
                    ' member name, for example "Return = PlaneWheel", not the raw number.
                    strOutMessage += String.Format("Return = {0}", nRet)
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logGet, bErrorOccur)
                End Try
                Return nRet
            End SyncLock
        End Function

        ''' <summary>
        ''' Reads the shape of one wheel data number as a plain Integer through GetInt and returns
        ''' it unmapped, unlike GetWheelType, which limits its result to known members. The data
        ''' number is reduced by 1 for the minor index in the same way.
        ''' </summary>
        Function GetWheelShape(ByVal intWheelDataNumber As Integer) As Integer
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim nErrCode As Short = 0
                Dim strMethodName As String = "GetWheelShape"
                Dim bErrorOccur As Boolean = False
                Dim nRet As Integer = 0

                Try
                    strMeth += "("
                    strMeth += String.Format("intWheelDataNumber {0}", intWheelDataNumber.ToString())
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' The shape value goes straight into nRet. If the read fails, the method logs
                    ' and returns whatever nRet held at that point, 0 unless the API call had
                    ' already written to it.
                    nErrCode = m_objApi.GetInt(WHEEL_SHAPE_MAJOR_INDEX, intWheelDataNumber - 1, 0, nRet, m_nSubSystem)
                    CheckErrorCode(nErrCode, strMessage)
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    strOutMessage += String.Format("Return = {0}", nRet)
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logGet, bErrorOccur)
                End Try
                Return nRet
            End SyncLock
        End Function

        ''' <summary>
        ''' Gets wheel data
        ''' </summary>
        ''' <param name="intWheelDataNumber">Wheel data No.</param>
        ''' <returns>Structure containing the wheel data</returns>
        Function GetWheelData(ByVal intWheelDataNumber As Integer) As CWheelData
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim nErrCode As Integer = 0
                Dim strMethodName As String = "GetWheelData"
                Dim bErrorOccur As Boolean = False
                Dim dValue As Double = 0
                ' nRet is created before the Try, so an object exists for the Finally log and for
                ' the return even when one of the field reads fails part-way through.
                Dim nRet As New CWheelData

                Try
                    strMeth += "("
                    strMeth += String.Format("intWheelDataNumber {0}", intWheelDataNumber.ToString())
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' intValue is the minor index shared by all field reads below; for wheel data
                    ' number 3 it is 2. The fields are read one at a time in the order written. A
                    ' failed read raises out of GetWheelDataValue and skips every later read, so
                    ' earlier fields hold real data and later ones keep whatever a new CWheelData
                    ' starts with.
                    Dim intValue As Integer = intWheelDataNumber - 1

                    'Offset X
                    nRet.XOffset = GetWheelDataValue(WHEEL_DATA_X_OFFSET_MAJOR_INDEX, intValue, strMessage)

                    'Offset Z
                    nRet.ZOffset = GetWheelDataValue(WHEEL_DATA_Z_OFFSET_MAJOR_INDEX, intValue, strMessage)

                    'ID
                    nRet.InsideDiameter = GetWheelDataValue(WHEEL_DATA_INSIDE_DIAMETER_MAJOR_INDEX, intValue, strMessage)

                    'Periphery length
                    nRet.LengthPeriphery = GetWheelDataValue(WHEEL_DATA_LENGTH_PERIPHERY_MAJOR_INDEX, intValue, strMessage)

                    'Side face length
                    nRet.LengthSideFace = GetWheelDataValue(WHEEL_DATA_LENGTH_SIDE_FACE_MAJOR_INDEX, intValue, strMessage)

                    'Maximum wheel speed
                    nRet.MaximumOperatingSpeed = GetWheelDataValue(WHEEL_DATA_MAX_OPERATING_SPEED_MAJOR_INDEX, intValue, strMessage)

                    'OD
                    nRet.OutSideDiameter = GetWheelDataValue(WHEEL_DATA_OUTSIDE_DIAMETER_MAJOR_INDEX, intValue, strMessage)

                    'Wheel OD change 
                    nRet.OutSideDiameterChange = GetWheelDataValue(WHEEL_DATA_OUTSIDE_DIAMETER_CHANGE_MAJOR_INDEX, intValue, strMessage)

                    'Wheel OD forecast
                    nRet.OutSideDiameterForeCast = GetWheelDataValue(WHEEL_DATA_OUTSIDE_DIAMETER_FORECAST_MAJOR_INDEX, intValue, strMessage)

                    'Wheel OD initialization
                    nRet.OutSideDiameterInitial = GetWheelDataValue(WHEEL_DATA_OUTSIDE_DIAMETER_INITIAL_MAJOR_INDEX, intValue, strMessage)

                    'Radius left
                    nRet.RadiusLeft = GetWheelDataValue(WHEEL_DATA_RADIUS_LEFT_MAJOR_INDEX, intValue, strMessage)

                    'Radius right
                    nRet.RadiusRight = GetWheelDataValue(WHEEL_DATA_RADIUS_RIGHT_MAJOR_INDEX, intValue, strMessage)

                    'Left slope angle
                    nRet.SlopeAngleLeft = GetWheelDataValue(WHEEL_DATA_SLOPE_ANGLE_LEFT_MAJOR_INDEX, intValue, strMessage)

                    'Right slope angle
                    nRet.SlopeAngleRight = GetWheelDataValue(WHEEL_DATA_SLOPE_ANGLE_RIGHT_MAJOR_INDEX, intValue, strMessage)

                    'Left taper angle
                    nRet.TaperAngleLeft = GetWheelDataValue(WHEEL_DATA_TAPER_ANGLE_LEFT_MAJOR_INDEX, intValue, strMessage)

                    'Periphery taper angle
                    nRet.TaperAnglePeriphery = GetWheelDataValue(WHEEL_DATA_TAPER_ANGLE_PERIPHERY_MAJOR_INDEX, intValue, strMessage)

                    'Right taper angle
                    nRet.TaperAngleRight = GetWheelDataValue(WHEEL_DATA_TAPER_ANGLE_RIGHT_MAJOR_INDEX, intValue, strMessage)

                    'Left taper length
                    nRet.TaperLengthLeft = GetWheelDataValue(WHEEL_DATA_TAPER_LENGTH_LEFT_MAJOR_INDEX, intValue, strMessage)

                    'Right taper length
                    nRet.TaperLengthRight = GetWheelDataValue(WHEEL_DATA_TAPER_LENGTH_RIGHT_MAJOR_INDEX, intValue, strMessage)

                    'Tilt angle
                    nRet.TiltAngle = GetWheelDataValue(WHEEL_DATA_TILT_ANGLE_MAJOR_INDEX, intValue, strMessage)

                    'Left width
                    nRet.WidthLeft = GetWheelDataValue(WHEEL_DATA_WIDTH_LEFT_MAJOR_INDEX, intValue, strMessage)

                    'Wheel left change value 
                    nRet.WidthLeftChange = GetWheelDataValue(WHEEL_DATA_WIDTH_LEFT_CHANGE_MAJOR_INDEX, intValue, strMessage)

                    'Wheel left forecast value 
                    nRet.WidthLeftForeCast = GetWheelDataValue(WHEEL_DATA_WIDTH_LEFT_FORECAST_MAJOR_INDEX, intValue, strMessage)

                    'Wheel left initialization value 
                    nRet.WidthLeftInitial = GetWheelDataValue(WHEEL_DATA_WIDTH_LEFT_INITIAL_MAJOR_INDEX, intValue, strMessage)

                    'Periphery width
                    nRet.WidthPeriphery = GetWheelDataValue(WHEEL_DATA_WIDTH_PERIPHERY_MAJOR_INDEX, intValue, strMessage)

                    'Periphery width initialization
                    nRet.WidthPeripheryInitial = GetWheelDataValue(WHEEL_DATA_WIDTH_PERIPHERY_INITIAL_MAJOR_INDEX, intValue, strMessage)

                    'Right width
                    nRet.WidthRight = GetWheelDataValue(WHEEL_DATA_WIDTH_RIGHT_MAJOR_INDEX, intValue, strMessage)

                    'Wheel right change value
                    nRet.WidthRightChange = GetWheelDataValue(WHEEL_DATA_WIDTH_RIGHT_CHANGE_MAJOR_INDEX, intValue, strMessage)

                    'Wheel right forecast value 
                    nRet.WidthRightForeCast = GetWheelDataValue(WHEEL_DATA_WIDTH_RIGHT_FORECAST_MAJOR_INDEX, intValue, strMessage)

                    'Wheel right initialization value 
                    nRet.WidthRightInitial = GetWheelDataValue(WHEEL_DATA_WIDTH_RIGHT_INITIAL_MAJOR_INDEX, intValue, strMessage)

                    'Side face width
                    nRet.WidthSideFace = GetWheelDataValue(WHEEL_DATA_WIDTH_SIDE_FACE_MAJOR_INDEX, intValue, strMessage)

                    'Side face width initialization
                    nRet.WidthSideFaceInitial = GetWheelDataValue(WHEEL_DATA_WIDTH_SIDE_FACE_INITIAL_MAJOR_INDEX, intValue, strMessage)

                Catch ex As Exception
                    ' One failing field marks the whole call as failed. No later field is
                    ' attempted and no field is retried.
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    ' Unlike the other getters, this one checks GetLoggingLevel against
                    ' LoggingLevelEnum.logGet before building its long summary, so the 29 field
                    ' strings are only formatted when they will be logged. When that check fails,
                    ' LogMessage is not called, on the error path as well.
                    If GetLoggingLevel >= LoggingLevelEnum.logGet Then
                        Dim builder As New System.Text.StringBuilder
                        ' The summary starts with the caller's data number, not the zero-based
                        ' intValue, so it matches the argument shown in strMeth.
                        builder.Append(String.Format("Return Wheel Data Number - {0}: ", intWheelDataNumber.ToString))
                        builder.Append(String.Format("InsideDiameter - {0}, ", nRet.InsideDiameter.ToString))
                        builder.Append(String.Format("LengthPeriphery - {0}, ", nRet.LengthPeriphery.ToString))
                        builder.Append(String.Format("LengthSideFace - {0}, ", nRet.LengthSideFace.ToString))
                        builder.Append(String.Format("OutSideDiameterChange - {0}, ", nRet.OutSideDiameterChange.ToString))
                        builder.Append(String.Format("OutSideDiameterForeCast - {0}, ", nRet.OutSideDiameterForeCast.ToString))
                        builder.Append(String.Format("OutSideDiameterInitial - {0}, ", nRet.OutSideDiameterInitial.ToString))
                        builder.Append(String.Format("RadiusLeft - {0}, ", nRet.RadiusLeft.ToString))
                        builder.Append(String.Format("RadiusRight - {0}, ", nRet.RadiusRight.ToString))
                        builder.Append(String.Format("SlopeAngleLeft - {0}, ", nRet.SlopeAngleLeft.ToString))
                        builder.Append(String.Format("SlopeAngleRight - {0}, ", nRet.SlopeAngleRight.ToString))
                        builder.Append(String.Format("TaperAngleLeft - {0}, ", nRet.TaperAngleLeft.ToString))
                        builder.Append(String.Format("TaperAnglePeriphery- {0}, ", nRet.TaperAnglePeriphery.ToString))
                        builder.Append(String.Format("TaperAngleRight - {0}, ", nRet.TaperAngleRight.ToString))
                        builder.Append(String.Format("TaperLengthLeft - {0}, ", nRet.TaperLengthLeft.ToString))
                        builder.Append(String.Format("TaperLengthRight - {0}, ", nRet.TaperLengthRight.ToString))
                        builder.Append(String.Format("TiltAngle - {0}, ", nRet.TiltAngle.ToString))
                        builder.Append(String.Format("WidthLeftChange - {0}, ", nRet.WidthLeftChange.ToString))
                        builder.Append(String.Format("WidthLeftForeCast - {0}, ", nRet.WidthLeftForeCast.ToString))
                        builder.Append(String.Format("WidthLeftInitial - {0}, ", nRet.WidthLeftInitial.ToString))
                        builder.Append(String.Format("WidthPeriphery - {0}, ", nRet.WidthPeriphery.ToString))
                        builder.Append(String.Format("WidthPeripheryInitial - {0}, ", nRet.WidthPeripheryInitial.ToString))
                        builder.Append(String.Format("WidthRight - {0}, ", nRet.WidthRight.ToString))
                        builder.Append(String.Format("WidthRightChange - {0}, ", nRet.WidthRightChange.ToString))
                        builder.Append(String.Format("WidthRightForeCast - {0}, ", nRet.WidthRightForeCast.ToString))
                        builder.Append(String.Format("WidthRightInitial - {0}, ", nRet.WidthRightInitial.ToString))
                        builder.Append(String.Format("WidthSideFace - {0}, ", nRet.WidthSideFace.ToString))
                        builder.Append(String.Format("WidthSideFaceInitial - {0}, ", nRet.WidthSideFaceInitial.ToString))
                        builder.Append(String.Format("X Offset - {0}, ", nRet.XOffset.ToString))
                        builder.Append(String.Format("Z Offset - {0}, ", nRet.ZOffset.ToString))
                        ' Every Append adds the same ", " separator, so the finished summary ends
                        ' with a trailing comma and space after the Z offset.
                        strOutMessage = builder.ToString
                        LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logGet, bErrorOccur)
                    End If
                End Try
                Return nRet
            End SyncLock
        End Function

        ''' <summary>
        ''' Gets the setup wheel rate
        ''' </summary>
        ''' <returns>The setup wheel rate</returns>
        Function GetWheelrateOverride() As Integer
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim nErrCode As Short = 0
                Dim strMethodName As String = "GetWheelrateOverride"
                Dim bErrorOccur As Boolean = False
                ' The API fills a Short here, and Return widens it to Integer, so the result
                ' always lies between -32768 and 32767.
                Dim nRet As Short = 0

                Try
                    strMeth += "("
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' This is a single value for the subsystem, so both index arguments after the
                    ' major index are 0 and no wheel data number is involved.
                    nErrCode = m_objApi.GetSInt(WHEEL_RATE_OVERRIDE_MAJOR_INDEX, 0, 0, nRet, m_nSubSystem)
                    CheckErrorCode(nErrCode, strMessage)
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    strOutMessage += String.Format("Return: {0} ", nRet)
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logGet, bErrorOccur)
                End Try
                Return nRet
            End SyncLock
        End Function

        ''' <summary>
        ''' Gets the number of the data number of the wheel currently being controlled
        ''' </summary>
        ''' <returns>The number of the data number on the wheel currently being controlled</returns>
        Function GetCurrentWheelDataNumber() As Integer
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim nErrCode As Short = 0
                Dim strMethodName As String = "GetCurrentWheelDataNumber"
                Dim bErrorOccur As Boolean = False
                ' The data number is read as a signed byte, so results are between -128 and 127
                ' and are widened unchanged to Integer on return. SetCurrentWheelDataNumber and
                ' AddCurrentWheelDataNumber write to the same major index with the same byte type.
                Dim nRet As SByte = 0

                Try
                    strMeth += "("
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' The stored number is returned exactly as read. No 1 is added or subtracted,
                    ' unlike the intWheelDataNumber - 1 step in GetWheelType, GetWheelShape and
                    ' GetWheelData.
                    nErrCode = m_objApi.GetByte(WHEEL_DATA_NUMBER_MAJOR_INDEX, 0, 0, nRet, m_nSubSystem)
                    CheckErrorCode(nErrCode, strMessage)
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    strOutMessage += String.Format("Return: {0} ", nRet)
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logGet, bErrorOccur)
                End Try
                Return nRet
            End SyncLock
        End Function

        ''' <summary>
        ''' Gets the current wheel wheelrate appropriate dressing speed
        ''' </summary>
        ''' <returns>The current wheel wheelrate appropriate dressing speed</returns>
        Function GetCommandWheelrate() As Integer
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim nErrCode As Short = 0
                Dim strMethodName As String = "GetCommandWheelrate"
                Dim bErrorOccur As Boolean = False
                Dim nRet As Integer = 0

                Try
                    strMeth += "("
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' GetSInt is given an Integer here, while GetWheelrateOverride and
                    ' GetActualWheelrate give it a Short. Either way the value is returned
                    ' unscaled, with no unit conversion.
                    nErrCode = m_objApi.GetSInt(WHEEL_COMMAND_SPINDLE_RATE_MAJOR_INDEX, 0, 0, nRet, m_nSubSystem)
                    CheckErrorCode(nErrCode, strMessage)
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    strOutMessage += String.Format("Return: {0} ", nRet)
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logGet, bErrorOccur)
                End Try
                Return nRet
            End SyncLock
        End Function

        ''' <summary>
        ''' Gets the active value of the wheel load rate
        ''' </summary>
        ''' <param name="enValue">Wheel load</param>
        ''' <returns>The active value of the wheel load rate</returns>
        Function GetWheelLoad(ByVal enValue As WheelLoadEnum) As Double
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim strMethodName As String = "GetWheelLoad"
                Dim bErrorOccur As Boolean = False
                Dim strTemp As String = ""
                Dim dRet As Double = 0
                ' nValue keeps the numeric form of enValue, so the prefix and the error text show
                ' the number rather than the member name.
                Dim nValue As Integer = enValue
                ' nErrCode has no initializer, so VB starts it at 0. That is the value
                ' CheckErrorCode receives if no branch of the Select assigns it.
                Dim nErrCode As Short

                Try
                    strMeth += "("
                    strMeth += String.Format("enValue {0}", nValue.ToString)
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' Each supported load kind maps to its own major index. All five branches read
                    ' a string with the same arguments 0, 0 and 24 and differ only in that index,
                    ' so supporting another kind means adding a Case here.
                    Select Case enValue
                        Case WheelLoadEnum.SpindleLoadMonitor
                            nErrCode = m_objApi.GetByString(WHEEL_EFFECT_LOAD_MAJOR_INDEX, 0, 0, 24, strTemp, m_nSubSystem)

                        Case WheelLoadEnum.OscillationGrindingRate
                            nErrCode = m_objApi.GetByString(WHEEL_GAP_LOAD_MAJOR_INDEX, 0, 0, 24, strTemp, m_nSubSystem)

                        Case WheelLoadEnum.LoadToSpeedRate
                            nErrCode = m_objApi.GetByString(WHEEL_LOAD_MEASUREMENT_MAJOR_INDEX, 0, 0, 24, strTemp, m_nSubSystem)

                        Case WheelLoadEnum.TouchSpindleLoadMonitor
                            nErrCode = m_objApi.GetByString(WHEEL_OL_LOAD_MAJOR_INDEX, 0, 0, 24, strTemp, m_nSubSystem)

                        Case WheelLoadEnum.TouchOutputValueOfOscillationLoad
                            nErrCode = m_objApi.GetByString(WHEEL_PPC_LOAD_MAJOR_INDEX, 0, 0, 24, strTemp, m_nSubSystem)

                        Case Else
                            'not handle here raise exception
                            strErrMessage = String.Format("Invalid wheel load type: {0}", nValue.ToString)
                            ' Any enValue outside the five cases goes to ThrowNE with the prefix
                            ' and the numeric value, and no API read is made for it.
                            ThrowNE(strMessage, strErrMessage)
                    End Select

                    ' The API error code is checked once for whichever branch ran.
                    CheckErrorCode(nErrCode, strMessage)
                    ' The load arrives as text and is converted with GetDoubleDataValue_2, the
                    ' same converter GetWheelDataValue uses for angle fields. dRet stays 0 if any
                    ' earlier step fails.
                    dRet = GetDoubleDataValue_2(strTemp)

                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    strOutMessage += String.Format("Return: {0} ", dRet)
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logGet, bErrorOccur)
                End Try
                Return dRet
            End SyncLock
        End Function

        ''' <summary>
        ''' Gets the wheel current reference position number
        ''' </summary>
        ''' <returns>the wheel current reference position number</returns>
        Function GetWheelReferencePosition() As Integer
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim nErrCode As Short = 0
                Dim strMethodName As String = "GetWheelReferencePosition"
                Dim bErrorOccur As Boolean = False
                ' This uses the same signed-byte read as GetCurrentWheelDataNumber, but at the
                ' reference-position major index, so results are between -128 and 127.
                Dim nRet As SByte = 0

                Try
                    strMeth += "("
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' SetWheelReferencePosition and AddWheelReferencePosition write to this same
                    ' major index, with both index arguments at 0 as here.
                    nErrCode = m_objApi.GetByte(WHEEL_REFERENCE_POSITION_MAJOR_INDEX, 0, 0, nRet, m_nSubSystem)
                    CheckErrorCode(nErrCode, strMessage)

                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    strOutMessage += String.Format("Return: {0} ", nRet)
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logGet, bErrorOccur)
                End Try
                Return nRet
            End SyncLock
        End Function

        ''' <summary>
        ''' Gets the number of diamond tool offset data being used currently for the wheel 
        ''' </summary>
        ''' <returns>The number of diamond tool offset data being used currently for the wheel</returns>
        Function GetCurrentDiamondToolOffsetNumber() As Integer
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim nErrCode As Short = 0
                Dim strMethodName As String = "GetCurrentDiamondToolOffsetNumber"
                Dim bErrorOccur As Boolean = False
                ' This is another signed-byte value, read from the diamond-tool major index that
                ' SetCurrentDiamondToolOffsetNumber and AddCurrentDiamondToolOffsetNumber write.
                Dim nRet As SByte = 0

                Try
                    strMeth += "("
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' The tool offset number is returned exactly as stored, with no offset of 1
                    ' applied, just as GetCurrentWheelDataNumber returns its value.
                    nErrCode = m_objApi.GetByte(WHEEL_DIAMOND_TOOL_NUMBER_MAJOR_INDEX, 0, 0, nRet, m_nSubSystem)
                    CheckErrorCode(nErrCode, strMessage)

                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    strOutMessage += String.Format("Return: {0} ", nRet)
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logGet, bErrorOccur)
                End Try
                Return nRet
            End SyncLock
        End Function

        ''' <summary>
        ''' Gets the actual wheel rate
        ''' </summary>
        ''' <returns>The actual wheel rate</returns>
        Function GetActualWheelrate() As Integer
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim nErrCode As Short = 0
                Dim strMethodName As String = "GetActualWheelrate"
                Dim bErrorOccur As Boolean = False
                ' As in GetWheelrateOverride, the value is held in a Short and widened on return,
                ' but it is read from the actual-speed major index rather than the override index.
                Dim nRet As Short = 0

                Try
                    strMeth += "("
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    nErrCode = m_objApi.GetSInt(WHEEL_ACTUAL_SPEED_RATE_MAJOR_INDEX, 0, 0, nRet, m_nSubSystem)
                    CheckErrorCode(nErrCode, strMessage)

                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    strOutMessage += String.Format("Return: {0} ", nRet)
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logGet, bErrorOccur)
                End Try
                Return nRet
            End SyncLock
        End Function

        ''' <summary>
        ''' Get the surface speed of the wheel
        ''' </summary>
        ''' <returns>The surface speed of the wheel</returns>
        Function GetWheelSurfaceSpeed() As Integer
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim strMethodName As String = "GetWheelSurfaceSpeed"
                Dim bErrorOccur As Boolean = False
                Dim nSpeed As Integer = 0
                Dim nRet As Integer = 0

                Try
                    strMeth += "("
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    Dim nErrCode As Short
                    ' The raw integer is read into nSpeed first. nRet is set only by
                    ' ConvertMetricToFeet after the error check, so a failed read logs and returns
                    ' 0 rather than an unconverted value.
                    nErrCode = m_objApi.GetInt(WHEEL_CURRENT_SURFACE_SPEED_RATE_MAJOR_INDEX, 0, 0, nSpeed, m_nSubSystem)
                    CheckErrorCode(nErrCode, strMessage)

                    ' Among the two surface-speed getters, only this one passes its value through
                    ' ConvertMetricToFeet. GetWheelSurfaceSpeedSetup returns its value exactly as
                    ' GetInt gives it.
                    nRet = ConvertMetricToFeet(nSpeed)
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    strOutMessage += String.Format("Return: {0} ", nRet)
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logGet, bErrorOccur)
                End Try
                Return nRet
            End SyncLock
        End Function

        ''' <summary>
        ''' Get the surface speed setup of the wheel
        ''' </summary>
        ''' <returns>surface speed setup of the wheel</returns>
        Function GetWheelSurfaceSpeedSetup() As Integer
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim strMethodName As String = "GetWheelSurfaceSpeedSetup"
                Dim bErrorOccur As Boolean = False
                ' nSpeed is both the read target and the result. No separate return variable is
                ' needed because no conversion is applied.
                Dim nSpeed As Integer = 0

                Try
                    strMeth += "("
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    Dim nErrCode As Short
                    ' This is the same major index that SetWheelSurfaceSpeedSetup and
                    ' AddWheelSurfaceSpeedSetup write, and it is read with the matching GetInt
                    ' call and no conversion.
                    nErrCode = m_objApi.GetInt(WHEEL_SURFACE_SPEED_RATE_SETUP_MAJOR_INDEX, 0, 0, nSpeed, m_nSubSystem)
                    CheckErrorCode(nErrCode, strMessage)

                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    strOutMessage += String.Format("Return: {0} ", nSpeed)
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logGet, bErrorOccur)
                End Try
                Return nSpeed
            End SyncLock
        End Function

        ''' <summary>
        ''' Sets the unit of measurements of the data to be read in and set out
        ''' </summary>
        ''' <param name="enValue">unit of measurements, the Inch or Metric Unit</param>
        Sub SetDataUnit(ByVal enValue As DataUnitEnum)
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim strMethodName As String = "SetDataUnit"
                Dim bErrorOccur As Boolean = False
                Dim nValue As Integer = enValue
                Try
                    strMeth += "("
                    ' Here the prefix names the DataUnitEnum member and has no subsystem part,
                    ' because this method makes no m_objApi request and never uses m_nSubSystem.
                    strMeth += String.Format("enValue {0}", [Enum].GetName(GetType(DataUnitEnum), nValue))
                    strMeth += ") - "
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' SetUnit reports acceptance as a Boolean. A False result becomes a ThrowNE
                    ' call with the fixed text "Invalid data unit", made inside the Try so
                    ' anything it raises reaches the Catch below.
                    If Not SetUnit(enValue) Then
                        'throw exception here invalid unit
                        strErrMessage = String.Format("{0}", "Invalid data unit")
                        ThrowNE(strMessage, strErrMessage)

                    End If
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    ' The setters pass an empty strOutMessage because they return nothing, and
                    ' they log at LoggingLevelEnum.logSet instead of logGet.
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logSet, bErrorOccur)
                End Try
            End SyncLock
        End Sub

        ''' <summary>
        ''' Sets the number of the data item of the wheel to execute surface speed control 
        ''' </summary>
        ''' <param name="intWheelDataNumber">The number of the data item of the wheel registered</param>
        Sub SetCurrentWheelDataNumber(ByVal intWheelDataNumber As Integer)
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim strMethodName As String = "SetCurrentWheelDataNumber"
                Dim bErrorOccur As Boolean = False
                Dim nRet As Short = 0
                ' Only values between -128 and 127 fit in [sByte]. This conversion runs before the
                ' Try, so anything it raises does not pass through AllExceptionHandler and is not
                ' logged by the Finally block.
                Dim [sByte] As SByte = intWheelDataNumber

                Try
                    strMeth += "("
                    strMeth += String.Format("intWheelDataNumber {0}", intWheelDataNumber)
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' The number is written as given, with no -1 adjustment. It goes to the same
                    ' major index and byte type that GetCurrentWheelDataNumber reads, with both
                    ' index arguments at 0.
                    nRet = m_objApi.SetByte(WHEEL_DATA_NUMBER_MAJOR_INDEX, 0, 0, [sByte], m_nSubSystem)
                    ' SetByte's code is stored in nRet, the usual name for the result in this
                    ' class, and is checked the same way as the getters' nErrCode.
                    CheckErrorCode(nRet, strMessage)
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logSet, bErrorOccur)
                End Try
            End SyncLock
        End Sub

        ''' <summary>
        ''' Add the number of the data item of the wheel to execute surface speed control 
        ''' </summary>
        ''' <param name="intWheelDataNumber">The number of the data item of the wheel to be added</param>
        ''' <remarks>One data item of wheel might not be executed to end because they are in pause, 
        ''' stops or other conditions, so the system lists the number of those data item, next time when
        ''' the surface speed control gets to execute, it will continue to execute those data item</remarks>
        Sub AddCurrentWheelDataNumber(ByVal intWheelDataNumber As Integer)
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim strMethodName As String = "AddCurrentWheelDataNumber"
                Dim bErrorOccur As Boolean = False
                Dim nRet As Short = 0
                ' As in SetCurrentWheelDataNumber, the narrowing to SByte happens here, before the
                ' Try, so the -128 to 127 limit applies to this argument too.
                Dim [sByte] As SByte = intWheelDataNumber

                Try
                    strMeth += "("
                    strMeth += String.Format("intWheelDataNumber {0}", intWheelDataNumber)
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' This is identical to SetCurrentWheelDataNumber apart from calling AddByte
                    ' instead of SetByte on the same major index with the same arguments.
                    nRet = m_objApi.AddByte(WHEEL_DATA_NUMBER_MAJOR_INDEX, 0, 0, [sByte], m_nSubSystem)
                    CheckErrorCode(nRet, strMessage)
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logSet, bErrorOccur)
                End Try
            End SyncLock
        End Sub

        ''' <summary>
        ''' Sets the current reference position number of the wheel
        ''' </summary>
        ''' <param name="intPosition">The reference position number</param>
        Sub SetWheelReferencePosition(ByVal intPosition As Integer)
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim strMethodName As String = "SetWheelReferencePosition"
                Dim bErrorOccur As Boolean = False
                Dim nRet As Short = 0
                ' The position is narrowed to SByte before the Try, like the other byte-valued
                ' setters, so only -128 to 127 can be passed on.
                Dim [sByte] As SByte = intPosition

                Try
                    strMeth += "("
                    strMeth += String.Format("intPosition {0}", intPosition)
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' This writes the byte at the reference-position major index that
                    ' GetWheelReferencePosition reads, with both index arguments at 0.
                    nRet = m_objApi.SetByte(WHEEL_REFERENCE_POSITION_MAJOR_INDEX, 0, 0, [sByte], m_nSubSystem)
                    CheckErrorCode(nRet, strMessage)
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logSet, bErrorOccur)
                End Try
            End SyncLock
        End Sub

        ''' <summary>
        ''' Adds the current reference position number of the wheel
        ''' </summary>
        ''' <param name="intPosition">The reference position number</param>
        Sub AddWheelReferencePosition(ByVal intPosition As Integer)
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim strMethodName As String = "AddWheelReferencePosition"
                Dim bErrorOccur As Boolean = False
                Dim nRet As Short = 0
                ' This setter takes the same SByte narrowing before the Try as
                ' SetWheelReferencePosition.
                Dim [sByte] As SByte = intPosition

                Try
                    strMeth += "("
                    strMeth += String.Format("intPosition {0}", intPosition)
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' This differs from SetWheelReferencePosition only in calling AddByte in place
                    ' of SetByte, on the same major index.
                    nRet = m_objApi.AddByte(WHEEL_REFERENCE_POSITION_MAJOR_INDEX, 0, 0, [sByte], m_nSubSystem)
                    CheckErrorCode(nRet, strMessage)
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logSet, bErrorOccur)
                End Try
            End SyncLock
        End Sub

        ''' <summary>
        ''' Sets the number of diamond tool offset data being used currently for the wheel
        ''' </summary>
        ''' <param name="intDiamondToolOffsetNumber">The number of the diamond tool offset data</param>
        Sub SetCurrentDiamondToolOffsetNumber(ByVal intDiamondToolOffsetNumber As Integer)
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim strMethodName As String = "SetCurrentDiamondToolOffsetNumber"
                Dim bErrorOccur As Boolean = False
                Dim nRet As Short = 0
                ' The tool offset number is narrowed to SByte before the Try, which limits it to
                ' -128 to 127.
                Dim [sByte] As SByte = intDiamondToolOffsetNumber

                Try
                    strMeth += "("
                    strMeth += String.Format("intDiamondToolOffsetNumber {0}", intDiamondToolOffsetNumber)
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' This writes the diamond-tool major index that
                    ' GetCurrentDiamondToolOffsetNumber reads, with no -1 adjustment applied to
                    ' the number.
                    nRet = m_objApi.SetByte(WHEEL_DIAMOND_TOOL_NUMBER_MAJOR_INDEX, 0, 0, [sByte], m_nSubSystem)
                    CheckErrorCode(nRet, strMessage)
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logSet, bErrorOccur)
                End Try
            End SyncLock
        End Sub

        ''' <summary>
        ''' Adds the number of diamond tool offset data being used currently for the wheel
        ''' </summary>
        ''' <param name="intDiamondToolOffsetNumber">The number of the diamond tool offset data</param>
        Sub AddCurrentDiamondToolOffsetNumber(ByVal intDiamondToolOffsetNumber As Integer)
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim strMethodName As String = "AddCurrentDiamondToolOffsetNumber"
                Dim bErrorOccur As Boolean = False
                Dim nRet As Short = 0
                ' This uses the same SByte narrowing as SetCurrentDiamondToolOffsetNumber, done
                ' before the Try.
                Dim [sByte] As SByte = intDiamondToolOffsetNumber

                Try
                    strMeth += "("
                    strMeth += String.Format("intDiamondToolOffsetNumber {0}", intDiamondToolOffsetNumber)
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    ' This differs from SetCurrentDiamondToolOffsetNumber only in calling AddByte
                    ' on the same major index.
                    nRet = m_objApi.AddByte(WHEEL_DIAMOND_TOOL_NUMBER_MAJOR_INDEX, 0, 0, [sByte], m_nSubSystem)
                    CheckErrorCode(nRet, strMessage)
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logSet, bErrorOccur)
                End Try
            End SyncLock
        End Sub


        ''' <summary>
        ''' Set the surface speed setup of the wheel
        ''' </summary>
        ''' <param name="intValue">Value of the setup</param>
        Sub SetWheelSurfaceSpeedSetup(ByVal intValue As Integer)
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim strMethodName As String = "SetWheelSurfaceSpeedSetup"
                Dim bErrorOccur As Boolean = False

                Try
                    strMeth += "("
                    ' The prefix records the Integer value as passed. Unlike the byte setters, no
                    ' narrowing happens before the Try here.
                    strMeth += String.Format("intValue {0}", intValue)
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    Dim nRet As Short
                    ' intValue is passed to SetInt unchanged, with no unit conversion and no range
                    ' check in this method, at the index GetWheelSurfaceSpeedSetup reads with
                    ' GetInt.
                    nRet = m_objApi.SetInt(WHEEL_SURFACE_SPEED_RATE_SETUP_MAJOR_INDEX, 0, 0, intValue, m_nSubSystem)
                    CheckErrorCode(nRet, strMessage)
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logSet, bErrorOccur)
                End Try
            End SyncLock
        End Sub

        ''' <summary>
        ''' Adds to the surface speed setup of the wheel
        ''' </summary>
        ''' <param name="intValue">Value of the setup</param>
        Sub AddWheelSurfaceSpeedSetup(ByVal intValue As Integer)
            SyncLock m_objBaseLock
                Dim strMeth As String = ""
                Dim strMessage As String = ""
                Dim strOutMessage As String = ""
                Dim strErrMessage As String = ""
                Dim strMethodName As String = "AddWheelSurfaceSpeedSetup"
                Dim bErrorOccur As Boolean = False

                Try
                    strMeth += "("
                    strMeth += String.Format("intValue {0}", intValue)
                    strMeth += ") - "
                    strMeth += String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strMessage = String.Format("{0}{1}", strMethodName, strMeth)

                    Dim nRet As Short
                    ' This is the same request as SetWheelSurfaceSpeedSetup, with AddInt in place
                    ' of SetInt on the same major index and with the same unconverted value.
                    nRet = m_objApi.AddInt(WHEEL_SURFACE_SPEED_RATE_SETUP_MAJOR_INDEX, 0, 0, intValue, m_nSubSystem)
                    CheckErrorCode(nRet, strMessage)
                Catch ex As Exception
                    bErrorOccur = True
                    AllExceptionHandler(strMethodName, strMeth, ex)
                Finally
                    LogMessage(strMethodName, strMeth, strOutMessage, LoggingLevelEnum.logSet, bErrorOccur)
                End Try
            End SyncLock
        End Sub


        ''' <summary>
        ''' Gets the style argument for methods GetInt() and SetInt()
        ''' </summary>
        ''' <returns>3 if metric, 6 otherwise</returns>
        Private Function GetStyleForCurrentDataUnit() As Short
            ' The choice depends on m_intDataUnit alone: DataUnitEnum.Metric gives 3 and every
            ' other unit gives 6.
            If m_intDataUnit = DataUnitEnum.Metric Then
                Return 3
            End If
            Return 6
        End Function

        ''' <summary>
        ''' Gets the wheel data
        ''' </summary>
        ''' <param name="intIndex">The data type</param>
        ''' <param name="intDataNumber">The data number</param>
        ''' <param name="strMessage">Concatenate message (for exeption)</param>
        ''' <returns>The wheel data</returns>
        Private Function GetWheelDataValue(ByVal intIndex As Integer, ByVal intDataNumber As Integer, ByRef strMessage As String) As Double
            Dim dValue As Double = 0
            Dim nRet As Short
            Dim nValue As Integer
            ' This style value is passed to GetByString for every length, width, radius and
            ' diameter field below, including their initial, change and forecast variants.
            Dim nStyle As Short = 3
            ' This second style value is passed only for the seven angle fields.
            Dim nStyleNoUnitConversion As Short = 34

            Dim nTemp As Integer
            Dim strTemp As String = ""

            ' The method takes no lock of its own and relies on GetWheelData holding
            ' m_objBaseLock. Each case passes its major index both to the API and into the error
            ' text, and the cases fall into three groups: lengths read with nStyle and
            ' GetDoubleDataValue, angles read with the second style and GetDoubleDataValue_2, and
            ' the maximum operating speed read as an integer and scaled.
            Select Case intIndex
                Case WHEEL_DATA_X_OFFSET_MAJOR_INDEX

                    ' The minor index is the zero-based data number passed in by GetWheelData. The
                    ' returned string is parsed by GetDoubleDataValue with 0 as its second
                    ' argument, as in every length-type case.
                    nRet = m_objApi.GetByString(WHEEL_DATA_X_OFFSET_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    ' The error text is the caller's prefix, then " : ", then this field's major
                    ' index, so a failure report shows which of the many fields in one
                    ' GetWheelData call failed.
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_X_OFFSET_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_Z_OFFSET_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_Z_OFFSET_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_Z_OFFSET_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_OUTSIDE_DIAMETER_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_OUTSIDE_DIAMETER_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_OUTSIDE_DIAMETER_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_INSIDE_DIAMETER_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_INSIDE_DIAMETER_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_INSIDE_DIAMETER_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_WIDTH_LEFT_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_WIDTH_LEFT_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_WIDTH_LEFT_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_WIDTH_RIGHT_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_WIDTH_RIGHT_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_WIDTH_RIGHT_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_WIDTH_SIDE_FACE_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_WIDTH_SIDE_FACE_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_WIDTH_SIDE_FACE_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_WIDTH_PERIPHERY_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_WIDTH_PERIPHERY_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_WIDTH_PERIPHERY_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_LENGTH_SIDE_FACE_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_LENGTH_SIDE_FACE_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_LENGTH_SIDE_FACE_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_LENGTH_PERIPHERY_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_LENGTH_PERIPHERY_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_LENGTH_PERIPHERY_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_RADIUS_LEFT_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_RADIUS_LEFT_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_RADIUS_LEFT_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_RADIUS_RIGHT_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_RADIUS_RIGHT_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_RADIUS_RIGHT_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_TAPER_LENGTH_LEFT_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_TAPER_LENGTH_LEFT_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_TAPER_LENGTH_LEFT_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_TAPER_LENGTH_RIGHT_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_TAPER_LENGTH_RIGHT_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_TAPER_LENGTH_RIGHT_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_TAPER_ANGLE_LEFT_MAJOR_INDEX

                    ' This case and the six after it differ from the length cases in two ways:
                    ' they pass nStyleNoUnitConversion instead of nStyle, and they parse with
                    ' GetDoubleDataValue_2 instead of GetDoubleDataValue.
                    nRet = m_objApi.GetByString(WHEEL_DATA_TAPER_ANGLE_LEFT_MAJOR_INDEX, intDataNumber, 0, nStyleNoUnitConversion, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_TAPER_ANGLE_LEFT_MAJOR_INDEX))
                    dValue = GetDoubleDataValue_2(strTemp) 'it is quite important to retain string data until we convert it to double

                Case WHEEL_DATA_TAPER_ANGLE_RIGHT_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_TAPER_ANGLE_RIGHT_MAJOR_INDEX, intDataNumber, 0, nStyleNoUnitConversion, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_TAPER_ANGLE_RIGHT_MAJOR_INDEX))
                    dValue = GetDoubleDataValue_2(strTemp) 'it is quite important to retain string data until we convert it to double

                Case WHEEL_DATA_TAPER_ANGLE_SIDE_FACE_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_TAPER_ANGLE_SIDE_FACE_MAJOR_INDEX, intDataNumber, 0, nStyleNoUnitConversion, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_TAPER_ANGLE_SIDE_FACE_MAJOR_INDEX))
                    dValue = GetDoubleDataValue_2(strTemp) 'it is quite important to retain string data until we convert it to double

                Case WHEEL_DATA_TAPER_ANGLE_PERIPHERY_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_TAPER_ANGLE_PERIPHERY_MAJOR_INDEX, intDataNumber, 0, nStyleNoUnitConversion, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_TAPER_ANGLE_PERIPHERY_MAJOR_INDEX))
                    dValue = GetDoubleDataValue_2(strTemp) 'it is quite important to retain string data until we convert it to double

                Case WHEEL_DATA_SLOPE_ANGLE_LEFT_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_SLOPE_ANGLE_LEFT_MAJOR_INDEX, intDataNumber, 0, nStyleNoUnitConversion, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_SLOPE_ANGLE_LEFT_MAJOR_INDEX))
                    dValue = GetDoubleDataValue_2(strTemp) 'it is quite important to retain string data until we convert it to double

                Case WHEEL_DATA_SLOPE_ANGLE_RIGHT_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_SLOPE_ANGLE_RIGHT_MAJOR_INDEX, intDataNumber, 0, nStyleNoUnitConversion, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_SLOPE_ANGLE_RIGHT_MAJOR_INDEX))
                    dValue = GetDoubleDataValue_2(strTemp) 'it is quite important to retain string data until we convert it to double

                Case WHEEL_DATA_TILT_ANGLE_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_TILT_ANGLE_MAJOR_INDEX, intDataNumber, 0, nStyleNoUnitConversion, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_TILT_ANGLE_MAJOR_INDEX))
                    dValue = GetDoubleDataValue_2(strTemp) 'it is quite important to retain string data until we convert it to double

                Case WHEEL_DATA_MAX_OPERATING_SPEED_MAJOR_INDEX

                    ' This is the only field read as a number rather than as text. GetInt fills
                    ' nValue, and the branches below then scale it according to m_intDataUnit and
                    ' IsNCMetricSystem.
                    nRet = m_objApi.GetInt(WHEEL_DATA_MAX_OPERATING_SPEED_MAJOR_INDEX, intDataNumber, 0, nValue, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_MAX_OPERATING_SPEED_MAJOR_INDEX))
                    ' When the requested unit and IsNCMetricSystem agree, the value is used as is.
                    ' When metric is requested and IsNCMetricSystem is False, the value is divided
                    ' by the constant; when another unit is requested and IsNCMetricSystem is
                    ' True, it is multiplied. For nValue = 1000 that gives about 304.807 or about
                    ' 3280.768.
                    If m_intDataUnit = DataUnitEnum.Metric Then
                        If IsNCMetricSystem() Then
                            dValue = nValue
                        Else
                            ' The division is done in Double, so the result keeps its fraction
                            ' even though nValue is an Integer.
                            dValue = nValue / 3.280768258781905
                        End If
                    Else
                        If Not IsNCMetricSystem() Then
                            dValue = nValue
                        Else
                            dValue = nValue * 3.280768258781905
                        End If
                    End If

                ' The initial, change and forecast cases from here on read exactly like the base
                ' length fields, with nStyle and GetDoubleDataValue, and differ only in their
                ' major index.
                Case WHEEL_DATA_OUTSIDE_DIAMETER_INITIAL_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_OUTSIDE_DIAMETER_INITIAL_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_OUTSIDE_DIAMETER_INITIAL_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_WIDTH_LEFT_INITIAL_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_WIDTH_LEFT_INITIAL_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_WIDTH_LEFT_INITIAL_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_WIDTH_RIGHT_INITIAL_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_WIDTH_RIGHT_INITIAL_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_WIDTH_RIGHT_INITIAL_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_WIDTH_SIDE_FACE_INITIAL_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_WIDTH_SIDE_FACE_INITIAL_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_WIDTH_SIDE_FACE_INITIAL_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_WIDTH_PERIPHERY_INITIAL_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_WIDTH_PERIPHERY_INITIAL_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_WIDTH_PERIPHERY_INITIAL_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_OUTSIDE_DIAMETER_CHANGE_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_OUTSIDE_DIAMETER_CHANGE_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_OUTSIDE_DIAMETER_CHANGE_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_WIDTH_LEFT_CHANGE_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_WIDTH_LEFT_CHANGE_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_WIDTH_LEFT_CHANGE_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_WIDTH_RIGHT_CHANGE_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_WIDTH_RIGHT_CHANGE_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_WIDTH_RIGHT_CHANGE_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_OUTSIDE_DIAMETER_FORECAST_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_OUTSIDE_DIAMETER_FORECAST_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_OUTSIDE_DIAMETER_FORECAST_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_WIDTH_LEFT_FORECAST_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_WIDTH_LEFT_FORECAST_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_WIDTH_LEFT_FORECAST_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                Case WHEEL_DATA_WIDTH_RIGHT_FORECAST_MAJOR_INDEX

                    nRet = m_objApi.GetByString(WHEEL_DATA_WIDTH_RIGHT_FORECAST_MAJOR_INDEX, intDataNumber, 0, nStyle, strTemp, m_nSubSystem)
                    CheckErrorCode(nRet, String.Format("{0} : {1}", strMessage, WHEEL_DATA_WIDTH_RIGHT_FORECAST_MAJOR_INDEX))
                    dValue = GetDoubleDataValue(strTemp, 0)

                ' Any index without a case is passed to ThrowNE with the caller's prefix and the
                ' numeric index, so a field added to GetWheelData also needs its own case here.
                Case Else
                    'not handle here raise exception 
                    Dim strErrMessage As String
                    strErrMessage = String.Format("Invalid Wheel Data: {0}", intIndex.ToString)
                    ThrowNE(strMessage, strErrMessage)
            End Select
            Return dValue
        End Function

    End Class

End Namespace
