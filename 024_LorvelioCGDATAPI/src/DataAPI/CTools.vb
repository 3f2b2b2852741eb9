' Reads and writes tool data on the controller through the base class's m_objApi: the current tool
' number and, per offset and axis, tool offset and nose R compensation values. Each public method
' holds m_objBaseLock for its whole body and follows one path: build an entry-parameter string for
' the log, call one string-based API function, pass its result code to CheckErrorCode, hand any
' exception to AllExceptionHandler with bError set, and log the outcome in Finally. Write methods
' run IsValidRange and ConvertUnitToMM before sending, and every offset index is taken as 1-based
' and sent minus one.
Imports System.Threading
Imports Lorvelio.CGDATAPI.Enumerations

Namespace DataAPI

Public Class CTools
    Inherits CBase

#Region "Private members"

    Private m_dblNoseRCompMaxNegativeSetting As Double
    Private m_dblNoseRCompMaxPositiveSetting As Double
    Private m_dblToolOffsetNegativeSetting As Double
    Private m_dblToolOffsetMaxNegativeSetting As Double

#End Region

    ''' <summary>
    ''' Fixes this instance to the OSP subsystem. In this file m_intCurrentSubSystem only names the
    ''' subsystem in log text, while m_nSubSystem, as mapped by GetSubSystem, is the value every API
    ''' call passes, so both must be changed together to target another subsystem.
    ''' </summary>
    Sub New()
        MyBase.New(CTOOLS_CLASS_ID, "CTools")
        Me.m_intCurrentSubSystem = Enumerations.SubSystemEnum.OSP
        Me.m_nSubSystem = GetSubSystem(Enumerations.SubSystemEnum.OSP)
    End Sub

#Region "Tool Status"

    ''' <summary>
    ''' Reads the current tool as a string and takes the two characters starting at zero-based
    ''' position 2; for example "AB12CDEF" gives "12" and returns 12. If those two characters are
    ''' not numeric the result is 1, and if the string is not exactly 8 characters long the result
    ''' stays 0.
    ''' </summary>
    Public Function GetCurrentToolNumber() As Integer
        SyncLock (m_objBaseLock)

            Dim sEntryParams As String = ""
            Dim sFxName As String = ""
            Dim sTemp As String = ""
            Dim sErrorDesc As String = ""
            Dim nError As Short = 0
            Dim sFunctionName As String = "GetCurrentToolNumber"
            Dim bError As Boolean = False
            Dim sData As String = ""
            Dim nToolNumber As Integer = 0

            ' Any exception, including one raised from CheckErrorCode, goes to the Catch. The
            ' Finally logs nToolNumber either way, and the Return after the block yields that
            ' value (0 unless parsing had already set it) when AllExceptionHandler returns without
            ' throwing.
            Try
                sEntryParams &= "("
                sEntryParams &= ")"
                sEntryParams &= " - "
                sEntryParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), Me.m_intCurrentSubSystem))

                sFxName = String.Format("{0}{1}", sFunctionName, sEntryParams)

                nError = m_objApi.GetByString(TOOL_DATA_CURRENT_T_COMMAND_MAJOR_INDEX, 0, 0, 0, sData, 8, Me.m_nSubSystem)
                CheckErrorCode(nError, sFxName)

                ' The length test guards Substring(2, 2), which would throw on a string shorter
                ' than 4 characters; only an exact 8-character reply is parsed.
                If sData.Length = 8 Then
                    sData = sData.Substring(2, 2)
                    ' IsNumeric accepts forms such as "+1" or "-1", which CInt then converts, so a
                    ' pair like "-1" returns -1.
                    If IsNumeric(sData) Then
                        nToolNumber = CInt(sData)
                    Else
                        nToolNumber = 1
                    End If
                End If

            Catch ex As Exception
                bError = True
                AllExceptionHandler(sFunctionName, sEntryParams, ex)
            Finally
                sTemp &= String.Format("Return = {0}", nToolNumber)
                LogMessage(sFunctionName, sEntryParams, sTemp, LoggingLevelEnum.logGet, bError)
            End Try

            Return nToolNumber

        End SyncLock
    End Function

#End Region

#Region "Tool Setup"

    ''' <summary>
    ''' Reads one tool offset: intOffsetIndex is 1-based and becomes the minor index intOffsetIndex
    ''' - 1 (offset 1 reads minor 0), the axis enum value is sent as the axis argument, and the
    ''' fixed argument 3 is passed unchanged. GetDoubleDataValue turns the reply string into a
    ''' Double; on a failure the method returns 0.0 when AllExceptionHandler does not rethrow.
    ''' </summary>
    Public Function GetToolOffset(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As AxisIndexEnum) _
             As Double

        SyncLock (m_objBaseLock)

            Dim sEntryParams As String = ""
            Dim sFxName As String = ""
            Dim sTemp As String = ""
            Dim sErrorDesc As String = ""
            Dim nError As Short = 0
            Dim sFunctionName As String = "GetToolOffset"
            ' CShort converts the enum's underlying value before the Try, so a value outside the
            ' Short range raises OverflowException that leaves this method before any logging.
            Dim nAxisIndex As Short = CShort(enAxisIndex)
            Dim bError As Boolean = False
            Dim dblSetting As Double = 0.0
            Dim sData As String = ""

            Try
                sEntryParams &= "("
                sEntryParams &= String.Format("intOffsetIndex {0}", intOffsetIndex.ToString)
                sEntryParams &= ", "
                sEntryParams &= String.Format("enAxisIndex {0}", enAxisIndex.ToString)
                sEntryParams &= ")"
                sEntryParams &= " - "
                sEntryParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), Me.m_intCurrentSubSystem))

                sFxName = String.Format("{0}{1}", sFunctionName, sEntryParams)

                ' CShort(intOffsetIndex - 1) throws OverflowException when the index minus one
                ' leaves the Short range; that exception is caught and logged like an API error.
                ' An index of 0 is sent as minor -1.
                nError = m_objApi.GetByString(TOOL_DATA_TOOL_OFFSET_MAJOR_INDEX, CShort(intOffsetIndex - 1), nAxisIndex, 3, sData, _
                                              m_nSubSystem)
                CheckErrorCode(nError, sFxName)

                dblSetting = GetDoubleDataValue(sData, 0)

            Catch ex As Exception
                bError = True
                AllExceptionHandler(sFunctionName, sEntryParams, ex)
            Finally
                sTemp &= String.Format("Return = {0}", dblSetting)
                LogMessage(sFunctionName, sEntryParams, sTemp, LoggingLevelEnum.logGet, bError)
            End Try

            Return dblSetting

        End SyncLock
    End Function

    ''' <summary>
    ''' Reads nose R compensation exactly as GetToolOffset reads tool offsets, differing only in the
    ''' major index TOOL_DATA_NOSE_R_COMP_MAJOR_INDEX; the same 1-based offset index, axis value and
    ''' fixed argument 3 are sent.
    ''' </summary>
    Public Function GetNoseRCompensation(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As AxisIndexEnum) _
        As Double

        SyncLock (m_objBaseLock)

            Dim sEntryParams As String = ""
            Dim sFxName As String = ""
            Dim sTemp As String = ""
            Dim sErrorDesc As String = ""
            Dim nError As Short = 0
            Dim sFunctionName As String = "GetNoseRCompensation"
            Dim nAxisIndex As Short = CShort(enAxisIndex)
            Dim bError As Boolean = False
            Dim dblSetting As Double = 0.0
            Dim sData As String = ""

            Try
                sEntryParams &= "("
                sEntryParams &= String.Format("intOffsetIndex {0}", intOffsetIndex.ToString)
                sEntryParams &= ", "
                sEntryParams &= String.Format("enAxisIndex {0}", enAxisIndex.ToString)
                sEntryParams &= ")"
                sEntryParams &= " - "
                sEntryParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), Me.m_intCurrentSubSystem))

                sFxName = String.Format("{0}{1}", sFunctionName, sEntryParams)

                nError = m_objApi.GetByString(TOOL_DATA_NOSE_R_COMP_MAJOR_INDEX, CShort(intOffsetIndex - 1), nAxisIndex, 3, _
                                              sData, m_nSubSystem)
                CheckErrorCode(nError, sFxName)

                dblSetting = GetDoubleDataValue(sData, 0)

            Catch ex As Exception
                bError = True
                AllExceptionHandler(sFunctionName, sEntryParams, ex)
            Finally
                sTemp &= String.Format("Return = {0}", dblSetting)
                LogMessage(sFunctionName, sEntryParams, sTemp, LoggingLevelEnum.logGet, bError)
            End Try

            Return dblSetting

        End SyncLock
    End Function

    ''' <summary>
    ''' Passes the unit to SetUnit and, when it returns False, raises an error through ThrowNE that
    ''' the Catch below handles and logs as an error. Unlike the other methods it makes no API call,
    ''' and its log entry names no subsystem.
    ''' </summary>
    Public Sub SetDataUnit(ByVal enValue As DataUnitEnum)

        SyncLock (m_objBaseLock)

            Dim sEntryParams As String = ""
            Dim sFxName As String = ""
            Dim sTemp As String = ""
            Dim sErrorDesc As String = ""
            Dim sFunctionName As String = "SetDataUnit"
            Dim nDataUnit As Integer = enValue
            Dim bError As Boolean = False

            Try
                sEntryParams &= "("
                ' Enum.GetName returns Nothing for a value that is not a defined DataUnitEnum
                ' member, which String.Format writes as an empty name.
                sEntryParams &= String.Format("enValue {0}", [Enum].GetName(GetType(DataUnitEnum), nDataUnit))
                sEntryParams &= ")"
                sEntryParams &= " - "

                sFxName = String.Format("{0}{1}", sFunctionName, sEntryParams)

                If Not SetUnit(enValue) Then
                    sErrorDesc = String.Format("{0}", "Invalid data unit")
                    ThrowNE(sFxName, sErrorDesc)
                End If

            Catch ex As Exception
                bError = True
                AllExceptionHandler(sFunctionName, sEntryParams, ex)
            Finally
                LogMessage(sFunctionName, sEntryParams, sTemp, LoggingLevelEnum.logSet, bError)
            End Try

        End SyncLock
    End Sub

    ''' <summary>
    ''' Writes one tool offset: the value is checked against the SetToolOffset range for this axis,
    ''' converted with ConvertUnitToMM, sent as text to SetByString, and the result code checked. It
    ''' takes AxisIndex2Enum, a different type from the AxisIndexEnum used by the getters, and its
    ''' log shows the axis as a number.
    ''' </summary>
    Public Sub SetToolOffset(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As AxisIndex2Enum, _
                             ByVal dblValue As Double)

        SyncLock (m_objBaseLock)

            Dim sEntryParams As String = ""
            Dim sFxName As String = ""
            Dim sTemp As String = ""
            Dim sErrorDesc As String = ""
            Dim nError As Short = 0
            Dim sFunctionName As String = "SetToolOffset"
            Dim nAxisIndex As Short = CShort(enAxisIndex)
            Dim bError As Boolean = False
            Dim sData As String = ""

            Try
                sEntryParams &= "("
                sEntryParams &= String.Format("intOffsetIndex {0}", intOffsetIndex.ToString)
                sEntryParams &= ", "
                sEntryParams &= String.Format("enAxisIndex {0}", nAxisIndex.ToString)
                sEntryParams &= ", "
                sEntryParams &= String.Format("dblValue {0}", dblValue.ToString)
                sEntryParams &= ")"
                sEntryParams &= " - "
                sEntryParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), Me.m_intCurrentSubSystem))

                sFxName = String.Format("{0}{1}", sFunctionName, sEntryParams)

                ' The check sees the value as given, before conversion; the write below is reached
                ' only when IsValidRange returns without throwing.
                IsValidRange(dblValue, DataRangeEnum.SetToolOffset, sFxName, enAxisIndex)

                ' Double.ToString uses the current culture, so the text sent to the API carries
                ' that culture's decimal separator.
                sData = ConvertUnitToMM(dblValue, 0).ToString

                nError = m_objApi.SetByString(TOOL_DATA_TOOL_OFFSET_MAJOR_INDEX, CShort(intOffsetIndex - 1), nAxisIndex, 3, sData, _
                                              m_nSubSystem)
                CheckErrorCode(nError, sFxName)

            Catch ex As Exception
                bError = True
                AllExceptionHandler(sFunctionName, sEntryParams, ex)
            Finally
                LogMessage(sFunctionName, sEntryParams, sTemp, LoggingLevelEnum.logSet, bError)
            End Try

        End SyncLock
    End Sub

    ''' <summary>
    ''' Same flow as SetToolOffset, but the value is checked against the AddToolOffset range and
    ''' sent through AddByString instead of SetByString.
    ''' </summary>
    Public Sub AddToolOffset(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As AxisIndex2Enum, _
                             ByVal dblValue As Double)

        SyncLock (m_objBaseLock)

            Dim sEntryParams As String = ""
            Dim sFxName As String = ""
            Dim sTemp As String = ""
            Dim sErrorDesc As String = ""
            Dim nError As Short = 0
            Dim sFunctionName As String = "AddToolOffset"
            Dim nAxisIndex As Short = CShort(enAxisIndex)
            Dim bError As Boolean = False
            Dim sData As String = ""

            Try
                sEntryParams &= "("
                sEntryParams &= String.Format("intOffsetIndex {0}", intOffsetIndex.ToString)
                sEntryParams &= ", "
                sEntryParams &= String.Format("enAxisIndex {0}", nAxisIndex.ToString)
                sEntryParams &= ", "
                sEntryParams &= String.Format("dblValue {0}", dblValue.ToString)
                sEntryParams &= ")"
                sEntryParams &= " - "
                sEntryParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), Me.m_intCurrentSubSystem))

                sFxName = String.Format("{0}{1}", sFunctionName, sEntryParams)

                IsValidRange(dblValue, DataRangeEnum.AddToolOffset, sFxName, enAxisIndex)

                sData = ConvertUnitToMM(dblValue, 0).ToString

                nError = m_objApi.AddByString(TOOL_DATA_TOOL_OFFSET_MAJOR_INDEX, CShort(intOffsetIndex - 1), nAxisIndex, 3, sData, m_nSubSystem)
                CheckErrorCode(nError, sFxName)

            Catch ex As Exception
                bError = True
                AllExceptionHandler(sFunctionName, sEntryParams, ex)
            Finally
                LogMessage(sFunctionName, sEntryParams, sTemp, LoggingLevelEnum.logSet, bError)
            End Try

        End SyncLock
    End Sub


    ''' <summary>
    ''' Same flow as SetToolOffset for nose R compensation: SetNoseRCompensation range, then
    ''' SetByString on TOOL_DATA_NOSE_R_COMP_MAJOR_INDEX with the 1-based offset index minus one.
    ''' </summary>
    Public Sub SetNoseRCompensation(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As AxisIndex2Enum, _
                                    ByVal dblValue As Double)

        SyncLock (m_objBaseLock)

            Dim sEntryParams As String = ""
            Dim sFxName As String = ""
            Dim sTemp As String = ""
            Dim sErrorDesc As String = ""
            Dim nError As Short = 0
            Dim sFunctionName As String = "SetNoseRCompensation"
            Dim nAxisIndex As Short = CShort(enAxisIndex)
            Dim bError As Boolean = False
            Dim sData As String = ""

            Try
                sEntryParams &= "("
                sEntryParams &= String.Format("intOffsetIndex {0}", intOffsetIndex.ToString)
                sEntryParams &= ", "
                sEntryParams &= String.Format("enAxisIndex {0}", nAxisIndex.ToString)
                sEntryParams &= ", "
                sEntryParams &= String.Format("dblValue {0}", dblValue.ToString)
                sEntryParams &= ")"
                sEntryParams &= " - "
                sEntryParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), Me.m_intCurrentSubSystem))

                sFxName = String.Format("{0}{1}", sFunctionName, sEntryParams)

                IsValidRange(dblValue, DataRangeEnum.SetNoseRCompensation, sFxName, enAxisIndex)

                sData = ConvertUnitToMM(dblValue, 0).ToString

                nError = m_objApi.SetByString(TOOL_DATA_NOSE_R_COMP_MAJOR_INDEX, CShort(intOffsetIndex - 1), nAxisIndex, 3, sData, m_nSubSystem)
                CheckErrorCode(nError, sFxName)

            Catch ex As Exception
                bError = True
                AllExceptionHandler(sFunctionName, sEntryParams, ex)
            Finally
                LogMessage(sFunctionName, sEntryParams, sTemp, LoggingLevelEnum.logSet, bError)
            End Try

        End SyncLock
    End Sub

    ''' <summary>
    ''' Nose R compensation counterpart of AddToolOffset: AddNoseRCompensation range,
    ''' ConvertUnitToMM, then AddByString on the nose R compensation major index.
    ''' </summary>
    Public Sub AddNoseRCompensation(ByVal intOffsetIndex As Integer, ByVal enAxisIndex As AxisIndex2Enum, _
                                    ByVal dblValue As Double)

        SyncLock (m_objBaseLock)

            Dim sEntryParams As String = ""
            Dim sFxName As String = ""
            Dim sTemp As String = ""
            Dim sErrorDesc As String = ""
            Dim nError As Short = 0
            Dim sFunctionName As String = "AddNoseRCompensation"
            Dim nAxisIndex As Short = CShort(enAxisIndex)
            Dim bError As Boolean = False
            Dim sData As String = ""

            Try
                sEntryParams &= "("
                sEntryParams &= String.Format("intOffsetIndex {0}", intOffsetIndex.ToString)
                sEntryParams &= ", "
                sEntryParams &= String.Format("enAxisIndex {0}", nAxisIndex.ToString)
                sEntryParams &= ", "
                sEntryParams &= String.Format("dblValue {0}", dblValue.ToString)
                sEntryParams &= ")"
                sEntryParams &= " - "
                sEntryParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), Me.m_intCurrentSubSystem))

                sFxName = String.Format("{0}{1}", sFunctionName, sEntryParams)

                IsValidRange(dblValue, DataRangeEnum.AddNoseRCompensation, sFxName, enAxisIndex)

                sData = ConvertUnitToMM(dblValue, 0).ToString

                nError = m_objApi.AddByString(TOOL_DATA_NOSE_R_COMP_MAJOR_INDEX, CShort(intOffsetIndex - 1), nAxisIndex, 3, sData, m_nSubSystem)
                CheckErrorCode(nError, sFxName)

            Catch ex As Exception
                bError = True
                AllExceptionHandler(sFunctionName, sEntryParams, ex)
            Finally
                LogMessage(sFunctionName, sEntryParams, sTemp, LoggingLevelEnum.logSet, bError)
            End Try
        End SyncLock
    End Sub


#End Region

End Class

End Namespace
