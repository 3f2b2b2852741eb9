' Reads the machine-management alarm history through the inherited m_objApi and returns it as
' CAlarm objects, one per record, each holding date, time, number, object, code and message.
' CAlarmHistory reports the capacity and the current record count, both read from the same major
' index at positions 0 and 1. It can also read a single record or a 1-based inclusive range of
' records. Every public read takes m_objBaseLock, builds a log text of its inputs, passes each API
' return code to CheckErrorCode, hands exceptions to AllExceptionHandler and logs the result in
' Finally. GetAlarms calls GetCount while already holding the lock, which SyncLock allows because
' the lock is reentrant on the same thread.
Imports System.Text
Imports Lorvelio.CGDATAPI.Enumerations


Namespace DataAPI.MacMan
    ''' <summary>
    ''' Plain holder for one alarm history record. GetAlarms and GetAlarm fill each property with a
    ''' separate API read, and nothing here validates or converts the values.
    ''' </summary>
    Public Class CAlarm
        Private m_strDate As String
        Private m_strTime As String
        Private m_strMessage As String
        Private m_strNumber As String
        Private m_strCode As String
        Private m_intObject As Integer
        ''' <summary>
        ''' Date text as returned by the API, stored unparsed. The brackets are needed because Date
        ''' is a Visual Basic keyword.
        ''' </summary>
        Public Property [Date]() As String
            Get
                Return m_strDate
            End Get
            Set(value As String)
                m_strDate = value
            End Set
        End Property
        ''' <summary>
        ''' Time of the alarm
        ''' </summary>
        Public Property Time() As String
            Get
                Return m_strTime
            End Get
            Set(value As String)
                m_strTime = value
            End Set
        End Property
        Public Property Message() As String
            Get
                Return m_strMessage
            End Get
            Set(value As String)
                m_strMessage = value
            End Set
        End Property
        ''' <summary>
        ''' Alarm number
        ''' </summary>
        Public Property Number() As String
            Get
                Return m_strNumber
            End Get
            Set(value As String)
                m_strNumber = value
            End Set
        End Property
        ''' <summary>
        ''' Code is Category
        ''' </summary>
        Public Property Code() As String
            Get
                Return m_strCode
            End Get
            Set(value As String)
                m_strCode = value
            End Set
        End Property
        ''' <summary>
        ''' Object the alarm refers to
        ''' </summary>
        Public Property [Object]() As Integer
            Get
                ' The only integer field of the record, filled from a GetInt read rather than
                ' GetByString.
                Return m_intObject
            End Get
            Set(value As Integer)
                m_intObject = value
            End Set
        End Property
    End Class

    Public Class CAlarmHistory
        Inherits CBase

        ''' <summary>
        ''' Both subsystem fields are set to NC_MACMAN. In this class m_intCurrentSubSystem only
        ''' appears in log text, while m_nSubSystem is passed to every API call, so changing one
        ''' without the other makes the logs disagree with the data actually read.
        ''' </summary>
        Public Sub New()
            MyBase.New(CALARMHISTORY_CLASS_ID, "CAlarmHistory")
            m_intCurrentSubSystem = NC_MACMAN
            m_nSubSystem = NC_MACMAN
        End Sub

        ''' <summary>
        '''  Get Max Count of the alarm history records.
        ''' </summary>
        ''' <returns>Integer - Return Max Record count</returns>
        Public Function GetMaxCount() As Integer
            SyncLock m_objBaseLock
                Dim strInput As String = ""
                Dim strLogInfo As String = ""
                Dim strResult As String = ""
                Dim strKeyName As String = ""
                Dim strMethodName As String = "GetMaxCount"
                Dim retError As Short
                Dim intReturn As Short = 0
                Dim bException As Boolean = False
                Try
                    strInput &= "("
                    strInput &= ") - "
                    strInput &= String.Format("Subsystem {0} - ", m_intCurrentSubSystem)
                    strLogInfo = strMethodName & strInput
                    ' Position 0 of the max-record major index holds the capacity, and GetCount
                    ' reads position 1 of the same index. The value arrives as a Short and widens
                    ' to the Integer result.
                    retError = m_objApi.GetSInt(MACMAN_ALARM_HISTORY_MAX_RECORD_MAJOR_INDEX, 0, 0, intReturn, m_nSubSystem)
                    CheckErrorCode(retError, strLogInfo)
                Catch ex As System.Exception
                    bException = True
                    AllExceptionHandler(strMethodName, strInput, ex)
                Finally
                    strResult &= String.Format("Return: {0} ", intReturn)
                    Me.LogMessage(strMethodName, strInput, strResult, LoggingLevelEnum.logGet, bException)
                End Try
                ' If AllExceptionHandler returns instead of rethrowing, the caller gets intReturn
                ' as it stood, which is the initial 0 when the failure came before the read.
                Return intReturn
            End SyncLock
        End Function

        ''' <summary>
        ''' Current count of the alarm history records.
        ''' </summary>
        ''' <returns>Integer - Current Record Count</returns>
        Public Function GetCount() As Integer
            SyncLock m_objBaseLock
                Dim strInput As String = ""
                Dim strLogInfo As String = ""
                Dim strResult As String = ""
                Dim strKeyName As String = ""
                Dim strMethodName As String = "GetCount"
                Dim retError As Short
                Dim intReturn As Short = 0
                Dim bException As Boolean = False
                Try
                    strInput &= "("
                    strInput &= ") - "
                    strInput &= String.Format("Subsystem {0} - ", m_intCurrentSubSystem)
                    strLogInfo = strMethodName & strInput
                    ' Update is called with 16 before the count is read, whereas GetAlarms and
                    ' GetAlarm call it with 8.
                    retError = m_objApi.Update(16, m_nSubSystem)
                    CheckErrorCode(retError, strLogInfo)
                    ' Minor position 1 gives the number of records now stored. This is the upper
                    ' bound GetAlarms checks requested indices against.
                    retError = m_objApi.GetSInt(MACMAN_ALARM_HISTORY_MAX_RECORD_MAJOR_INDEX, 0, 1, intReturn, m_nSubSystem)
                    CheckErrorCode(retError, strLogInfo)
                Catch ex As System.Exception
                    bException = True
                    AllExceptionHandler(strMethodName, strInput, ex)
                Finally
                    strResult &= String.Format("Return: {0} ", intReturn)
                    Me.LogMessage(strMethodName, strInput, strResult, LoggingLevelEnum.logGet, bException)
                End Try
                Return intReturn
            End SyncLock
        End Function

        ''' <summary>
        ''' Return Alarm History List
        ''' </summary>
        ''' <param name="intFromAlarmIndex">Alarm Index Obtained, Alarm History Index is 1 base</param>
        ''' <param name="intToAlarmIndex">Alarm Index Obtained, Alarm History Index is 1 base</param>
        ''' <returns>ArrayList(of CAlarm) - List of Alarm History Items</returns>
        Public Function GetAlarms(ByVal intFromAlarmIndex As Integer, ByVal intToAlarmIndex As Integer) As ArrayList
            ' Reads records intFromAlarmIndex through intToAlarmIndex inclusive, in ascending
            ' order, after validating the range against GetCount. Each record costs six API reads.
            SyncLock m_objBaseLock
                Dim strInput As String = ""
                Dim strLogInfo As String = ""
                Dim strResult As String = ""
                Dim strKeyName As String = ""
                Dim strMethodName As String = "GetAlarms"
                Dim retError As Short
                Dim strReturn As String = ""
                Dim mAlarmItem As CAlarm = Nothing
                Dim mAlarmListReturn As ArrayList = Nothing
                Dim intMaxCount, intReturnCount As Integer
                Dim i As Integer = 0
                Dim intUseOpeNumber As Integer = 0
                Dim bException As Boolean = False
                Try
                    strInput &= "("
                    strInput &= String.Format("intFromAlarmIndex {0}", intFromAlarmIndex.ToString())
                    strInput &= ", "
                    strInput &= String.Format("intToAlarmIndex {0}", intToAlarmIndex.ToString())
                    strInput &= ") - "
                    strInput &= String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strLogInfo = strMethodName & strInput
                    strLogInfo &= String.Format("{0}{1}", strMethodName, strInput)

                    retError = m_objApi.Update(8, m_nSubSystem)
                    CheckErrorCode(retError, strLogInfo)

                    ' The list is created before validation, so a rejected range leaves an empty
                    ' list rather than Nothing. Only a failure at the Update call leaves the
                    ' result as Nothing.
                    mAlarmListReturn = New ArrayList
                    'Check 
                    intMaxCount = Me.GetCount()
                    ' Example: from 3 to 7 gives 5 records, which passes with a count of 50. From
                    ' 1 to 60 gives 60 and is rejected with the maximum message.
                    intReturnCount = intToAlarmIndex - intFromAlarmIndex + 1
                    If intReturnCount > intMaxCount Then
                        ThrowNE(strLogInfo, String.Format("Max records can be obtained is {0} ", intMaxCount))
                    End If

                    ' A reversed range such as 10 to 5 yields -4 records, which slips past the
                    ' previous check, so it is caught here.
                    If intToAlarmIndex < intFromAlarmIndex Then
                        ThrowNE(strLogInfo, String.Format("Invalid from/to record index: FromIndex = {0}, ToIndex = {1}", intFromAlarmIndex, intToAlarmIndex))
                    End If
                    ' Both indices are 1-based: at least 1 and at most the count.
                    If ((intToAlarmIndex <= 0) Or (intFromAlarmIndex <= 0) Or (intToAlarmIndex > intMaxCount)) Then
                        ThrowNE(strLogInfo, String.Format("Invalid from/to record index: FromIndex = {0}, ToIndex = {1}", intFromAlarmIndex, intToAlarmIndex))
                    End If

                    ' Device positions are 0-based, hence i - 1: requesting 3 to 7 reads positions
                    ' 2 to 6.
                    For i = intFromAlarmIndex To intToAlarmIndex
                        mAlarmItem = New CAlarm
                        ' strReturn is shared by all string reads, so each property must be
                        ' assigned right after its own read, before the next read replaces the
                        ' value.
                        retError = m_objApi.GetByString(MACMAN_ALARM_HISTORY_DATE_MAJOR_INDEX, i - 1, 0, 0, strReturn, m_nSubSystem)
                        CheckErrorCode(retError, strLogInfo)
                        mAlarmItem.[Date] = strReturn
                        retError = m_objApi.GetByString(MACMAN_ALARM_HISTORY_TIME_MAJOR_INDEX, i - 1, 0, 0, strReturn, m_nSubSystem)
                        CheckErrorCode(retError, strLogInfo)
                        mAlarmItem.Time = strReturn
                        retError = m_objApi.GetByString(MACMAN_ALARM_HISTORY_NUMBER_MAJOR_INDEX, i - 1, 0, 0, strReturn, m_nSubSystem)
                        CheckErrorCode(retError, strLogInfo)
                        mAlarmItem.Number = strReturn
                        ' Object is the only field read with GetInt. The other five use
                        ' GetByString with an extra 0 argument.
                        retError = m_objApi.GetInt(MACMAN_ALARM_HISTORY_OBJECT_MAJOR_INDEX, i - 1, 0, intUseOpeNumber, m_nSubSystem)
                        CheckErrorCode(retError, strLogInfo)
                        mAlarmItem.Object = intUseOpeNumber
                        retError = m_objApi.GetByString(MACMAN_ALARM_HISTORY_CODE_MAJOR_INDEX, i - 1, 0, 0, strReturn, m_nSubSystem)
                        CheckErrorCode(retError, strLogInfo)
                        mAlarmItem.Code = strReturn
                        retError = m_objApi.GetByString(MACMAN_ALARM_HISTORY_MESSAGE_MAJOR_INDEX, i - 1, 0, 0, strReturn, m_nSubSystem)
                        CheckErrorCode(retError, strLogInfo)
                        mAlarmItem.Message = strReturn
                        ' A record is appended only after all six of its reads have passed
                        ' CheckErrorCode. A failure mid-loop therefore leaves the list holding
                        ' only the complete records read before it.
                        mAlarmListReturn.Add(mAlarmItem)
                    Next i

                Catch ex As System.Exception
                    bException = True
                    AllExceptionHandler(strMethodName, strInput, ex)
                Finally
                    ' Per-record detail is written only at logging level logGet or higher. Below
                    ' that, GetAlarms writes no log entry.
                    If GetLoggingLevel() >= LoggingLevelEnum.logGet Then
                        If mAlarmListReturn IsNot Nothing AndAlso mAlarmListReturn.Count > 0 Then
                            Dim sbReturn As New StringBuilder
                            Dim intCounter As Integer = 0
                            For Each mAlarmItem In mAlarmListReturn

                                ' intCounter counts from 0 within the returned list, not by the
                                ' 1-based history index. A request starting at 3 logs its first
                                ' record as index 0.
                                sbReturn.Append(String.Format("Return Alarm History Index {0} - ", intCounter.ToString()))
                                sbReturn.Append(String.Format("Date - {0}, ", mAlarmItem.[Date]))
                                sbReturn.Append(String.Format("Time - {0}, ", mAlarmItem.Time))
                                sbReturn.Append(String.Format("Number - {0}, ", mAlarmItem.Number))
                                sbReturn.Append(String.Format("Object - {0}, ", mAlarmItem.[Object]))
                                sbReturn.Append(String.Format("Code - {0}, ", mAlarmItem.Code))
                                sbReturn.Append(String.Format("Message - {0}" & vbCrLf, mAlarmItem.Message))
                                intCounter += 1
                                strResult = sbReturn.ToString()
                                ' One log entry is written per record and the builder is then
                                ' cleared, so long ranges produce many entries rather than one
                                ' large one.
                                Me.LogMessage(strMethodName, strInput, strResult, LoggingLevelEnum.logGet, bException)
                                sbReturn.Clear()
                            Next
                        Else
                            ' Reached both for an empty list and for Nothing. That is, the call
                            ' failed before the list was created, or validation stopped it before
                            ' any record was read.
                            strResult = "No Record"
                            Me.LogMessage(strMethodName, strInput, strResult, LoggingLevelEnum.logGet, bException)
                        End If
                    End If
                End Try
                Return mAlarmListReturn
            End SyncLock
        End Function


        ''' <summary>
        ''' Return Alarm History 
        ''' </summary>
        ''' <param name="intAlarmIndex">Alarm Index Obtained, Alarm History Index is 1 base</param>
        ''' <returns>CAlarm - Alarm History Item</returns>
        Public Function GetAlarm(ByVal intAlarmIndex As Integer) As CAlarm
            ' Reads the single record at 1-based intAlarmIndex with the same six reads as
            ' GetAlarms. It does not call GetCount, so the index is not checked against the stored
            ' count, or for values below 1, before it reaches the API.
            SyncLock m_objBaseLock
                Dim strInput As String = ""
                Dim strLogInfo As String = ""
                Dim strResult As String = ""
                Dim strKeyName As String = ""
                Dim strMethodName As String = "GetAlarm"
                Dim retError As Short
                Dim strReturn As String = ""
                ' Created up front, so the method returns a CAlarm even when a read fails. Fields
                ' not yet read stay Nothing, or 0 for Object.
                Dim mAlarmReturn As CAlarm = New CAlarm
                Dim intUseOpeNumber As Integer = 0
                Dim bException As Boolean = False

                Try
                    strInput &= "("
                    strInput &= String.Format("intAlarmIndex {0}", intAlarmIndex.ToString())
                    strInput &= ") - "
                    strInput &= String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))

                    strLogInfo = strMethodName & strInput
                    strLogInfo &= String.Format("{0}{1}", strMethodName, strInput)

                    retError = m_objApi.Update(8, m_nSubSystem)
                    CheckErrorCode(retError, strLogInfo)

                    ' intAlarmIndex - 1 converts the 1-based index to the API's 0-based position,
                    ' as in GetAlarms.
                    retError = m_objApi.GetByString(MACMAN_ALARM_HISTORY_DATE_MAJOR_INDEX, intAlarmIndex - 1, 0, 0, strReturn, m_nSubSystem)
                    CheckErrorCode(retError, strLogInfo)
                    mAlarmReturn.[Date] = strReturn
                    retError = m_objApi.GetByString(MACMAN_ALARM_HISTORY_TIME_MAJOR_INDEX, intAlarmIndex - 1, 0, 0, strReturn, m_nSubSystem)
                    CheckErrorCode(retError, strLogInfo)
                    mAlarmReturn.Time = strReturn
                    retError = m_objApi.GetByString(MACMAN_ALARM_HISTORY_NUMBER_MAJOR_INDEX, intAlarmIndex - 1, 0, 0, strReturn, m_nSubSystem)
                    CheckErrorCode(retError, strLogInfo)
                    mAlarmReturn.Number = strReturn
                    retError = m_objApi.GetInt(MACMAN_ALARM_HISTORY_OBJECT_MAJOR_INDEX, intAlarmIndex - 1, 0, intUseOpeNumber, m_nSubSystem)
                    CheckErrorCode(retError, strLogInfo)
                    mAlarmReturn.Object = intUseOpeNumber
                    retError = m_objApi.GetByString(MACMAN_ALARM_HISTORY_CODE_MAJOR_INDEX, intAlarmIndex - 1, 0, 0, strReturn, m_nSubSystem)
                    CheckErrorCode(retError, strLogInfo)
                    mAlarmReturn.Code = strReturn
                    retError = m_objApi.GetByString(MACMAN_ALARM_HISTORY_MESSAGE_MAJOR_INDEX, intAlarmIndex - 1, 0, 0, strReturn, m_nSubSystem)
                    CheckErrorCode(retError, strLogInfo)
                    mAlarmReturn.Message = strReturn

                Catch ex As System.Exception
                    bException = True
                    AllExceptionHandler(strMethodName, strInput, ex)
                Finally
                    ' CAlarm does not override ToString, so this logs the type name rather than
                    ' the record's field values.
                    strResult &= String.Format("Return: {0} ", mAlarmReturn.ToString())
                    Me.LogMessage(strMethodName, strInput, strResult, LoggingLevelEnum.logGet, bException)
                End Try
                Return mAlarmReturn
            End SyncLock
        End Function


    End Class
End Namespace
