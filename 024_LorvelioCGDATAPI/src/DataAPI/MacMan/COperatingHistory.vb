' Reads machine operating-time history and operating-report figures for one subsystem through
' m_objApi and hands them back as arrays, Long values or date strings. COperatingHistory and
' COperatingReport both inherit CBase, set the same two subsystem fields in their constructors,
' and share one call pattern. Each public method takes m_objBaseLock, builds a log prefix, calls
' m_objApi.Update when it reads report or history values, reads one item and checks the return
' code. It then logs in Finally and releases the lock. COperation is a separate holder of three
' string properties.
Option Strict Off
Option Explicit On

Imports System.Threading
Imports System.Math
Imports Lorvelio.CGDATAPI.Enumerations

Namespace DataAPI.MacMan
''' <summary>
''' Maps an OperatingReportDataEnum value and an index range onto a PLC data address for today's or
''' the previous day's history, then reads that range as an Integer array.
''' </summary>
Public Class COperatingHistory
    Inherits CBase

    ''' <summary>
    ''' Both subsystem fields are set to NC_MACMAN. Only m_nSubSystem reaches the API calls;
    ''' m_intCurrentSubSystem is used only in the log prefix.
    ''' </summary>
    Public Sub New()
        MyBase.New(COPERATIONHISTORY_CLASS_ID, "COperatingHistory")

        ' The two fields are not declared in this class. Every method reads m_nSubSystem, so
        ' changing one of these lines alone would make the logs name a different subsystem from
        ' the one actually read.
        m_intCurrentSubSystem = NC_MACMAN
        m_nSubSystem = NC_MACMAN
    End Sub

    ''' <summary>
    ''' Returns one value per index from intFromIndex to intToIndex inclusive for the chosen report
    ''' item, or whatever lngList holds if the read path fails. The caller must pass intToIndex
    ''' &gt;= intFromIndex.
    ''' </summary>
    Public Function GetTodayOperatingHistory(ByVal intFromIndex As Integer, ByVal intToIndex As Integer, ByVal enReportData As OperatingReportDataEnum) As Integer()
        Dim lngList As Integer()

        Dim lngAddress As Integer
        Dim intCount As Integer
        Dim iReturnCode As Short
        Dim intReportItem As Integer
        Dim intIndex As Integer
        Dim intReportSearchIndex As Integer
        Dim strIn As String = ""
        Dim strOut As String = ""
        Dim strArguments As String = ""
        Dim strMessage As String = ""
        Dim strFunctionName As String = "GetTodayOperatingHistory"
        Dim strTmp As String = ""
        Dim bException As Boolean = False
        Dim ex As Exception
        ' Under Option Strict Off the enum is widened to Integer, so the Select below compares
        ' numeric values and the error message shows the number, not the enum name.
        intReportSearchIndex = CInt(enReportData)

        ' Enter sits before Try so that Finally only runs Exit once the lock is held.
        ' m_objBaseLock is shared by every method of the instance, so history reads, max-count
        ' reads and other calls on the same object run one at a time. Monitor is reentrant, so a
        ' nested call on the same thread does not block.
        Monitor.Enter(m_objBaseLock)

        Try
            ' Builds the prefix "() - Subsystem <m_intCurrentSubSystem> - ". strOut prepends the
            ' function name and is the context string passed to CheckErrorCode and ThrowNE.
            strIn += "("
            strIn += ") - "
            strIn += String.Format("Subsystem {0} - ", m_intCurrentSubSystem)
            strOut = strFunctionName & strIn

            ' Each report item selects a distinct TODAY address from PLCDataIndexEnum. This table
            ' must stay in step with the PREVIOUS_DAY table in GetPreviousOperatingHistory,
            ' because the two methods differ only in these addresses and their messages.
            Select Case intReportSearchIndex
                Case OperatingReportDataEnum.ACTUAL_CUTTING
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_TODAY_ACTUAL_CUTTING
                Case OperatingReportDataEnum.IDLE_RUNNING
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_TODAY_IDLE_RUNNING
                Case OperatingReportDataEnum.PROGRAM_CYCLE
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_TODAY_PROJECTION_ERROR_STOP
                Case OperatingReportDataEnum.AUTO_STOP_DOWN_TIME
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_TODAY_AUTO_STOP_DOWN_TIME
                Case OperatingReportDataEnum.ALARM_STOP
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_TODAY_ALARM_STOP
                Case OperatingReportDataEnum.EMERGENCY_STOP
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_TODAY_EMERGENCY_STOP
                Case OperatingReportDataEnum.COOLANT
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_TODAY_COOLANT
                Case OperatingReportDataEnum.AUTO_X
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_TODAY_AUTO_X
                Case OperatingReportDataEnum.NONE_AUTO
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_TODAY_NONE_AUTO
                Case OperatingReportDataEnum.TOTAL_OPERATION_TIME
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_TODAY_TOTAL_OPERATION_TIME
                Case OperatingReportDataEnum.TOTAL_DOWN_TIME
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_TODAY_TOTAL_DOWN_TIME
                Case OperatingReportDataEnum.HAND
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_TODAY_HAND
                Case OperatingReportDataEnum.ZERO_ONE_100
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_TODAY_ZERO_TO_ONE_HUNDREDR_PERCENT_EXCLUDING_WARNING_STOP
                ' An unlisted enum value goes to ThrowNE with its numeric value. No read is
                ' attempted after this unless ThrowNE returns normally.
                Case Else
                    strTmp = String.Format("Invalid today operating history report parameter: {0}", intReportSearchIndex.ToString())
                    Call ThrowNE(strOut, strTmp)
            End Select

            ' The range is inclusive. For example, from 3 to 5 gives 3 - 5... that is, 5 - 3 + 1 =
            ' 3 items; from 2 to 2 gives 1; from 5 to 4 gives 0 and is rejected below.
            intCount = intToIndex - intFromIndex + 1

            If (intCount > 0) Then

                ' Update runs before the read so the read follows it. Its first argument is 2 here
                ' and in GetPreviousOperatingHistory, and 1 in the COperatingReport value reads.
                ' Its return code is checked before any data is fetched.
                iReturnCode = m_objApi.Update(2, m_nSubSystem)
                Call CheckErrorCode(iReturnCode, strOut)

                ' lngList is assigned only through this call. The method returns whatever GetByte
                ' leaves there, and Nothing if it never sets it.
                iReturnCode = m_objApi.GetByte(lngAddress, intFromIndex, intToIndex, 0, lngList, m_nSubSystem)
                Call CheckErrorCode(iReturnCode, strOut)
            Else
                ' This runs when the end index is below the start index. Both indexes are reported
                ' so the caller can see which bound was wrong.
                strTmp = String.Format("Invalid today operating history report starting and ending indexes: {0}, {1}", intFromIndex.ToString(), intToIndex)
                Call ThrowNE(strOut, strTmp)
            End If

        Catch ex
            ' The flag does two things: it suppresses the per-item logging in Finally, and it lets
            ' that logging skip a list that may be partly filled.
            bException = True

            Call AllExceptionHandler(strFunctionName, strIn, ex)

        Finally
            ' Per-item logging happens only at logGet level or above and only on success. The
            ' non-short-circuit And still calls GetLoggingLevel even when an exception occurred.
            If (GetLoggingLevel() >= LoggingLevelEnum.logGet) And (bException = False) Then
                intIndex = 0
                If Not lngList Is Nothing Then
                    ' Array position and report index advance together, with position 0 matching
                    ' intFromIndex. For example, from 3 to 5 logs "Report Index 3" with
                    ' lngList(0), 4 with lngList(1) and 5 with lngList(2). This assumes GetByte
                    ' returned at least intCount elements.
                    For intReportItem = intFromIndex To intToIndex
                        strMessage = String.Format("Report Index {0}: {1}" & vbCrLf, intReportItem.ToString(), lngList(intIndex))
                        intIndex = intIndex + 1
                        Call LogMessage(strFunctionName, strIn, strMessage, LoggingLevelEnum.logGet, bException)
                    Next
                Else
                    ' When the read left lngList as Nothing, a single "No Record" line is logged
                    ' instead of the item loop.
                    strMessage = "No Record"
                    Call LogMessage(strFunctionName, strIn, strMessage, LoggingLevelEnum.logGet, bException)
                End If
            End If

            ' Exit sits in Finally, so the lock is released on success, on an invalid parameter
            ' and on an API error alike.
            Monitor.Exit(m_objBaseLock)
        End Try

        ' After a caught exception, what the caller sees depends on AllExceptionHandler. If that
        ' handler returns, this line hands back lngList, which may be Nothing.
        Return lngList

    End Function

    ''' <summary>
    ''' Works like GetTodayOperatingHistory but reads the PREVIOUS_DAY addresses for the same report
    ''' items and uses its own error texts.
    ''' </summary>
    Public Function GetPreviousOperatingHistory(ByVal intFromIndex As Integer, ByVal intToIndex As Integer, ByVal enReportData As OperatingReportDataEnum) As Integer()
        Dim lngList As Integer()

        Dim lngAddress As Integer
        Dim intCount As Integer
        Dim iReturnCode As Short
        Dim intReportItem As Integer
        Dim intIndex As Integer
        Dim intReportSearchIndex As Integer
        Dim strIn As String = ""
        Dim strOut As String = ""
        Dim strArguments As String = ""
        Dim strMessage As String = ""
        Dim strFunctionName As String = "GetPreviousOperatingHistory"
        Dim strTmp As String = ""
        Dim bException As Boolean = False
        Dim ex As Exception
        intReportSearchIndex = CInt(enReportData)

        Monitor.Enter(m_objBaseLock)

        Try
            strIn += "("
            strIn += ") - "
            strIn += String.Format("Subsystem {0} - ", m_intCurrentSubSystem)
            strOut = strFunctionName & strIn

            Select Case intReportSearchIndex
                Case OperatingReportDataEnum.ACTUAL_CUTTING
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_ACTUAL_CUTTING
                Case OperatingReportDataEnum.IDLE_RUNNING
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_IDLE_RUNNING
                Case OperatingReportDataEnum.PROGRAM_CYCLE
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_PROJECTION_ERROR_STOP
                Case OperatingReportDataEnum.AUTO_STOP_DOWN_TIME
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_AUTO_STOP_DOWN_TIME
                Case OperatingReportDataEnum.ALARM_STOP
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_ALARM_STOP
                Case OperatingReportDataEnum.EMERGENCY_STOP
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_EMERGENCY_STOP
                Case OperatingReportDataEnum.COOLANT
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_COOLANT
                Case OperatingReportDataEnum.AUTO_X
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_AUTO_X
                Case OperatingReportDataEnum.NONE_AUTO
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_NONE_AUTO
                Case OperatingReportDataEnum.TOTAL_OPERATION_TIME
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_TOTAL_OPERATION_TIME
                Case OperatingReportDataEnum.TOTAL_DOWN_TIME
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_TOTAL_DOWN_TIME
                Case OperatingReportDataEnum.HAND
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_HAND
                Case OperatingReportDataEnum.ZERO_ONE_100
                    lngAddress = PLCDataIndexEnum.MACMANAGER_OPERATION_HISTORY_PREVIOUS_DAY_ZERO_TO_ONE_HUNDREDR_PERCENT_EXCLUDING_WARNING_STOP
                Case Else
                    strTmp = String.Format("Invalid previous operating history report parameter: {0}", intReportSearchIndex.ToString())
                    Call ThrowNE(strOut, strTmp)
            End Select

            intCount = intToIndex - intFromIndex + 1

            If (intCount > 0) Then

                ' Uses the same Update argument and order as the today variant. The read below
                ' depends on this call succeeding first.
                iReturnCode = m_objApi.Update(2, m_nSubSystem)
                Call CheckErrorCode(iReturnCode, strOut)

                iReturnCode = m_objApi.GetByte(lngAddress, intFromIndex, intToIndex, 0, lngList, m_nSubSystem)
                Call CheckErrorCode(iReturnCode, strOut)
            Else
                strTmp = String.Format("Invalid previous operating history report starting and ending indexes: {0}, {1}", intFromIndex.ToString(), intToIndex)
                Call ThrowNE(strOut, strTmp)
            End If

        Catch ex
            bException = True

            Call AllExceptionHandler(strFunctionName, strIn, ex)

        Finally
            If (GetLoggingLevel() >= LoggingLevelEnum.logGet) And (bException = False) Then
                intIndex = 0
                ' Unlike the today variant, a Nothing list produces no log line here, so at logGet
                ' level a successful but empty read leaves no trace.
                If Not lngList Is Nothing Then
                    For intReportItem = intFromIndex To intToIndex
                        strMessage = String.Format("Report Index {0}: {1}" & vbCrLf, intReportItem.ToString(), lngList(intIndex))
                        intIndex = intIndex + 1
                        Call LogMessage(strFunctionName, strIn, strMessage.ToString, LoggingLevelEnum.logGet, bException)
                    Next
                End If
            End If

            Monitor.Exit(m_objBaseLock)
        End Try

        Return lngList

    End Function

    ''' <summary>
    ''' Reads one short integer from CNCMACMANAGER_OPERATION_HISTORY_MAX_COUNT without calling
    ''' Update first.
    ''' </summary>
    Public Function GetMaxCount() As Integer

        Dim iMaxCount As Short
        Dim iReturnCode As Short
        Dim strIn As String = ""
        Dim strOut As String = ""
        Dim strMessage As String = ""
        Dim strFunctionName As String = "GetMaxCount"
        Dim strTmp As String = ""
        Dim bException As Boolean = False
        Dim ex As Exception

        Monitor.Enter(m_objBaseLock)

        Try
            strIn += "("
            strIn += ") - "
            strIn += String.Format("Subsystem {0} - ", m_intCurrentSubSystem)
            strOut = strFunctionName & strIn
            ' iMaxCount is a Short filled through this call. If the call does not set it, it stays
            ' at its default of 0.
            iReturnCode = m_objApi.GetSInt(CNCMACMANAGER_OPERATION_HISTORY_MAX_COUNT, 0, 0, iMaxCount, m_nSubSystem)
            Call CheckErrorCode(iReturnCode, strOut)

        Catch ex
            bException = True

            Call AllExceptionHandler(strFunctionName, strIn, ex)

        Finally
            ' This logs on both the success and the exception paths. bException is passed along so
            ' LogMessage can tell them apart, and the logged value is 0 if the read never set it.
            strTmp += String.Format("Return: {0} ", iMaxCount)
            Call LogMessage(strFunctionName, strIn, strTmp, LoggingLevelEnum.logGet, bException)

            Monitor.Exit(m_objBaseLock)
        End Try

        ' The Short widens implicitly to the Integer return type, so no value is lost.
        Return iMaxCount

    End Function

End Class

''' <summary>
''' Reads single report values and report dates for three periods: today, the previous day and the
''' period. Each value read is a separate locked call that calls Update before reading.
''' </summary>
Public Class COperatingReport
    Inherits CBase

    Public Sub New()
        ' Passes the same class ID constant as COperatingHistory but its own class name, so the
        ' two classes are told apart in the base only by that name.
        MyBase.New(COPERATIONHISTORY_CLASS_ID, "COperatingReport")
        m_intCurrentSubSystem = NC_MACMAN
        m_nSubSystem = NC_MACMAN
    End Sub

    ''' <summary>
    ''' Identical in flow to COperatingHistory.GetMaxCount. The only difference is that it reads
    ''' CNCMACMANAGER_OPERATING_REPORT_MAX_COUNT.
    ''' </summary>
    Public Function GetMaxCount() As Integer

        Dim iMaxCount As Short
        Dim iReturnCode As Short
        Dim strIn As String = ""
        Dim strOut As String = ""
        Dim strMessage As String = ""
        Dim strFunctionName As String = "GetMaxCount"
        Dim strTmp As String = ""
        Dim bException As Boolean = False
        Dim ex As Exception

        Monitor.Enter(m_objBaseLock)

        Try
            strIn += "("
            strIn += ") - "
            strIn += String.Format("Subsystem {0} - ", m_intCurrentSubSystem)
            strOut = strFunctionName & strIn
            iReturnCode = m_objApi.GetSInt(CNCMACMANAGER_OPERATING_REPORT_MAX_COUNT, 0, 0, iMaxCount, m_nSubSystem)
            Call CheckErrorCode(iReturnCode, strOut)

        Catch ex
            bException = True

            Call AllExceptionHandler(strFunctionName, strIn, ex)

        Finally
            strTmp += String.Format("Return: {0} ", iMaxCount)
            Call LogMessage(strFunctionName, strIn, strTmp, LoggingLevelEnum.logGet, bException)

            Monitor.Exit(m_objBaseLock)
        End Try

        Return iMaxCount

    End Function

    ''' <summary>
    ''' Returns today's value for one report item as a Long. On failure it returns the function's
    ''' default of 0 unless AllExceptionHandler ends the call another way.
    ''' </summary>
    Public Function GetTodayOperatingReport(ByVal enOperatingReportEnum As OperatingReportDataEnum) As Long

        Dim iReportData As Integer
        Dim iReturnCode As Short
        Dim cHisory As COperation = Nothing
        Dim strIn As String = ""
        Dim strOut As String = ""
        Dim strMessage As String = ""
        Dim strFunctionName As String = "GetTodayOperatingReport"
        Dim strTmp As String = ""
        Dim bException As Boolean = False
        Dim ex As Exception
        Dim iSearchCriteria As Integer                   ' Searching Criteria

        ' SyncLock takes and releases m_objBaseLock the same way as the Monitor.Enter/Exit pairs
        ' in the other methods, so these calls exclude each other too.
        SyncLock m_objBaseLock

            ' This assignment widens the enum to Integer. That number is what appears in strIn and
            ' in the error message.
            iSearchCriteria = enOperatingReportEnum

            Try
                strIn += "("
                ' Unlike the history and date methods, the prefix includes the argument. For
                ' example, it reads "(enOperatingReportEnum 3) - Subsystem ... - ".
                strIn += String.Format("enOperatingReportEnum {0}", iSearchCriteria.ToString())
                strIn += ") - "
                strIn += String.Format("Subsystem {0} - ", m_intCurrentSubSystem)
                strOut = strFunctionName & strIn
                ' Update is called with 1 before the Select, so the refresh happens even when the
                ' enum value turns out to be invalid.
                iReturnCode = m_objApi.Update(1, m_nSubSystem)
                Call CheckErrorCode(iReturnCode, strOut)

                ' Each report item reads exactly one TODAY constant with GetInt into iReportData
                ' and checks its code. The case list matches the history tables item for item.
                Select Case enOperatingReportEnum
                    Case OperatingReportDataEnum.ACTUAL_CUTTING
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_TODAY_ACTUAL_CUTTING), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.IDLE_RUNNING
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_TODAY_IDLE_RUNNING), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.PROGRAM_CYCLE
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_TODAY_PROG_CYCLE), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.AUTO_STOP_DOWN_TIME
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_TODAY_AUTO_STOP_DOWN_TIME), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.ALARM_STOP
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_TODAY_ALARM_STOP), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.EMERGENCY_STOP
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_TODAY_EMERGENCY_STOP), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.COOLANT
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_TODAY_COOLANT), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.AUTO_X
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_TODAY_AUTO_X), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.NONE_AUTO
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_TODAY_NON_AUTO), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.TOTAL_OPERATION_TIME
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_TODAY_TOTAL_OP_TIME), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.TOTAL_DOWN_TIME
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_TODAY_TOTAL_DOWN_TIME), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.HAND
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_TODAY_HAND), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.ZERO_ONE_100
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_TODAY_ZERO_ONE_HUNDRED_PERCENT), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)

                    ' The numeric value of the unmatched enum is reported through ThrowNE.
                    ' iReportData is then left unset.
                    Case Else
                        strMessage = String.Format("Invalid today operating report parameter: {0}", iSearchCriteria.ToString())
                        Call ThrowNE(strOut, strMessage)
                End Select

                ' The result is assigned through the function name, and the read value passes
                ' through ConvertInt32ToInt64 before becoming the Long return value.
                GetTodayOperatingReport = ConvertInt32ToInt64(iReportData)

            Catch ex
                bException = True

                Call AllExceptionHandler(strFunctionName, strIn, ex)

            Finally
                ' Finally reads the function-name variable. On an exception before the assignment,
                ' the logged return value is the Long default of 0.
                strTmp += String.Format("Return: {0} ", GetTodayOperatingReport)
                Call LogMessage(strFunctionName, strIn, strTmp, LoggingLevelEnum.logGet, bException)
            End Try
        End SyncLock

    End Function

    ''' <summary>
    ''' Same flow as GetTodayOperatingReport, but every case reads a PREV_DAY constant and the error
    ''' text names the previous day.
    ''' </summary>
    Public Function GetPreviousOperatingReport(ByVal enOperatingReportEnum As OperatingReportDataEnum) As Long

        Dim iReportData As Integer
        Dim iReturnCode As Short
        Dim cHisory As COperation = Nothing
        Dim strIn As String = ""
        Dim strOut As String = ""
        Dim strMessage As String = ""
        Dim strFunctionName As String = "GetPreviousOperatingReport"
        Dim strTmp As String = ""
        Dim bException As Boolean = False
        Dim ex As Exception
        Dim iSearchCriteria As Integer                   ' Searching Criteria

        SyncLock m_objBaseLock

            iSearchCriteria = enOperatingReportEnum

            Try
                strIn += "("
                strIn += String.Format("enOperatingReportEnum {0}", iSearchCriteria.ToString())
                strIn += ") - "
                strIn += String.Format("Subsystem {0} - ", m_intCurrentSubSystem)
                strOut = strFunctionName & strIn
                iReturnCode = m_objApi.Update(1, m_nSubSystem)
                Call CheckErrorCode(iReturnCode, strOut)

                ' This table must list the same items as the today and period tables, so a new
                ' report item needs a case in all three.
                Select Case enOperatingReportEnum

                    Case OperatingReportDataEnum.ACTUAL_CUTTING
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PREV_DAY_ACTUAL_CUTTING), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.IDLE_RUNNING
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PREV_DAY_IDLE_RUNNING), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.PROGRAM_CYCLE
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PREV_DAY_PROG_CYCLE), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.AUTO_STOP_DOWN_TIME
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PREV_DAY_AUTO_STOP_DOWN_TIME), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.ALARM_STOP
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PREV_DAY_ALARM_STOP), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.EMERGENCY_STOP
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PREV_DAY_EMERGENCY_STOP), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.COOLANT
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PREV_DAY_COOLANT), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.AUTO_X
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PREV_DAY_AUTO_X), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)

                    Case OperatingReportDataEnum.NONE_AUTO
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PREV_DAY_NON_AUTO), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.TOTAL_OPERATION_TIME
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PREV_DAY_TOTAL_OP_TIME), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.TOTAL_DOWN_TIME
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PREV_DAY_TOTAL_DOWN_TIME), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.HAND
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PREV_DAY_HAND), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.ZERO_ONE_100
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PREV_DAY_ZERO_ONE_HUNDRED_PERCENT), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)

                    Case Else
                        strMessage = String.Format("Invalid previous day operating report parameter: {0}", iSearchCriteria.ToString())
                        Call ThrowNE(strOut, strMessage)
                End Select

                ' As in the today variant, this assignment is the only place the result is set.
                GetPreviousOperatingReport = ConvertInt32ToInt64(iReportData)

            Catch ex
                bException = True

                Call AllExceptionHandler(strFunctionName, strIn, ex)

            Finally
                strTmp += String.Format("Return: {0} ", GetPreviousOperatingReport)
                Call LogMessage(strFunctionName, strIn, strTmp, LoggingLevelEnum.logGet, bException)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' Same flow as the today and previous-day readers, using the PERIOD_DAY constants.
    ''' </summary>
    Public Function GetPeriodOperatingReport(ByVal enOperatingReportEnum As OperatingReportDataEnum) As Long

        Dim iReportData As Integer
        Dim iReturnCode As Short
        Dim cHisory As COperation = Nothing
        Dim strIn As String = ""
        Dim strOut As String = ""
        Dim strMessage As String = ""
        Dim strFunctionName As String = "GetPeriodOperatingReport"
        Dim strTmp As String = ""
        Dim bException As Boolean = False
        Dim ex As Exception
        Dim iSearchCriteria As Integer                   ' Searching Criteria

        SyncLock m_objBaseLock

            iSearchCriteria = enOperatingReportEnum

            Try
                strIn += "("
                strIn += String.Format("enOperatingReportEnum {0}", iSearchCriteria.ToString())
                strIn += ") - "
                strIn += String.Format("Subsystem {0} - ", m_intCurrentSubSystem)
                strOut = strFunctionName & strIn
                iReturnCode = m_objApi.Update(1, m_nSubSystem)
                Call CheckErrorCode(iReturnCode, strOut)

                Select Case enOperatingReportEnum

                    Case OperatingReportDataEnum.ACTUAL_CUTTING
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PERIOD_DAY_ACTUAL_CUTTING), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.IDLE_RUNNING
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PERIOD_DAY_IDLE_RUNNING), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.PROGRAM_CYCLE
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PERIOD_DAY_PROG_CYCLE), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.AUTO_STOP_DOWN_TIME
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PERIOD_DAY_AUTO_STOP_DOWN_TIME), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)

                    Case OperatingReportDataEnum.ALARM_STOP
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PERIOD_DAY_ALARM_STOP), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.EMERGENCY_STOP
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PERIOD_DAY_EMERIGENCY_STOP), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.COOLANT
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PERIOD_DAY_COOLANT), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.AUTO_X
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PERIOD_DAY_AUTO_X), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)

                    Case OperatingReportDataEnum.NONE_AUTO
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PERIOD_DAY_NON_AUTO), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.TOTAL_OPERATION_TIME
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PERIOD_DAY_TOTAL_OP_TIME), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.TOTAL_DOWN_TIME
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PERIOD_DAY_TOTAL_DOWN_TIME), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.HAND
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PERIOD_DAY_HAND), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)


                    Case OperatingReportDataEnum.ZERO_ONE_100
                        iReturnCode = m_objApi.GetInt((CNCMACMANAGER_OP_RPT_PERIOD_DAY_ZERO_ONE_HUNDRED_PERCENT), 0, 0, iReportData, m_nSubSystem)
                        Call CheckErrorCode(iReturnCode, strOut)
                    Case Else
                        strMessage = String.Format("Invalid period operating report parameter: {0}", iSearchCriteria.ToString())
                        Call ThrowNE(strOut, strMessage)
                End Select

                ' This is reached only when the chosen case's read and check complete without an
                ' exception.
                GetPeriodOperatingReport = ConvertInt32ToInt64(iReportData)

            Catch ex
                bException = True

                Call AllExceptionHandler(strFunctionName, strIn, ex)

            Finally
                strTmp += String.Format("Return: {0} ", GetPeriodOperatingReport)
                Call LogMessage(strFunctionName, strIn, strTmp, LoggingLevelEnum.logGet, bException)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' Reads today's report date as a string with GetByString. No Update call comes before it,
    ''' unlike the value readers.
    ''' </summary>
    Public Function GetTodayOperatingReportDate() As String

        Dim strReturnDate As String = ""
        Dim iReturnCode As Short
        Dim strIn As String = ""
        Dim strOut As String = ""
        Dim strMessage As String = ""
        Dim strFunctionName As String = "GetTodayOperatingReportDate"
        Dim strTmp As String = ""
        Dim bException As Boolean = False
        Dim ex As Exception

        ' The lock is taken before Try so Finally releases it only when held.
        Monitor.Enter(m_objBaseLock)

        Try
            strIn += "("
            strIn += ") - "
            strIn += String.Format("Subsystem {0} - ", m_intCurrentSubSystem)
            strOut = strFunctionName & strIn
            ' strReturnDate is filled only through this call. Because it is initialized before the
            ' Try, the log line and the Return always have a value.
            iReturnCode = m_objApi.GetByString(CNCMACMANAGER_OP_RPT_TODAYS_DATE, 0, 0, 0, strReturnDate, m_nSubSystem)
            Call CheckErrorCode(iReturnCode, strOut)

        Catch ex
            bException = True

            Call AllExceptionHandler(strFunctionName, strIn, ex)

        Finally
            ' This logs on both the success and the failure paths, with bException marking which
            ' one occurred.
            strTmp += String.Format("Return: {0} ", strReturnDate)
            Call LogMessage(strFunctionName, strIn, strTmp, LoggingLevelEnum.logGet, bException)

            Monitor.Exit(m_objBaseLock)
        End Try

        Return strReturnDate

    End Function

    ''' <summary>
    ''' Same as GetTodayOperatingReportDate but reads CNCMACMANAGER_OP_RPT_PREVIOUS_DAY_READ_DATE.
    ''' </summary>
    Public Function GetPreviousOperatingReportDate() As String

        Dim strReturnDate As String = ""
        Dim iReturnCode As Short
        Dim strIn As String = ""
        Dim strOut As String = ""
        Dim strMessage As String = ""
        Dim strFunctionName As String = "GetPreviousOperatingReportDate"
        Dim strTmp As String = ""
        Dim bException As Boolean = False
        Dim ex As Exception

        Monitor.Enter(m_objBaseLock)

        Try
            strIn += "("
            strIn += ") - "
            strIn += String.Format("Subsystem {0} - ", m_intCurrentSubSystem)
            strOut = strFunctionName & strIn
            iReturnCode = m_objApi.GetByString(CNCMACMANAGER_OP_RPT_PREVIOUS_DAY_READ_DATE, 0, 0, 0, strReturnDate, m_nSubSystem)
            Call CheckErrorCode(iReturnCode, strOut)

        Catch ex
            bException = True

            Call AllExceptionHandler(strFunctionName, strIn, ex)

        Finally
            strTmp += String.Format("Return: {0} ", strReturnDate)
            Call LogMessage(strFunctionName, strIn, strTmp, LoggingLevelEnum.logGet, bException)

            Monitor.Exit(m_objBaseLock)
        End Try

        Return strReturnDate

    End Function

    ''' <summary>
    ''' Same as the other date readers but reads CNCMACMANAGER_OP_RPT_PERIOD_DAY_READ_DATE.
    ''' </summary>
    Public Function GetPeriodOperatingReportDate() As String

        Dim strReturnDate As String = ""
        Dim iReturnCode As Short
        Dim strIn As String = ""
        Dim strOut As String = ""
        Dim strMessage As String = ""
        Dim strFunctionName As String = "GetPeriodOperatingReportDate"
        Dim strTmp As String = ""
        Dim bException As Boolean = False
        Dim ex As Exception

        Monitor.Enter(m_objBaseLock)

        Try
            strIn += "("
            strIn += ") - "
            strIn += String.Format("Subsystem {0} - ", m_intCurrentSubSystem)
            strOut = strFunctionName & strIn
            iReturnCode = m_objApi.GetByString(CNCMACMANAGER_OP_RPT_PERIOD_DAY_READ_DATE, 0, 0, 0, strReturnDate, m_nSubSystem)
            Call CheckErrorCode(iReturnCode, strOut)

        Catch ex
            bException = True

            Call AllExceptionHandler(strFunctionName, strIn, ex)

        Finally
            strTmp += String.Format("Return: {0} ", strReturnDate)
            Call LogMessage(strFunctionName, strIn, strTmp, LoggingLevelEnum.logGet, bException)

            Monitor.Exit(m_objBaseLock)
        End Try

        Return strReturnDate

    End Function


End Class

''' <summary>
''' A holder for three strings: data, date and time. No code here parses or validates them.
''' </summary>
Public Class COperation
    Private m_strData As String
    Private m_strDate As String
    Private m_strTime As String

    ''' <summary>
    ''' Initializes all three fields so the getters return an initialized string rather than Nothing
    ''' before any setter runs.
    ''' </summary>
    Public Sub New()
        m_strData = ""
        m_strDate = ""
        m_strTime = ""
    End Sub

    Public Property Data() As String
        Get
            Return m_strData
        End Get
        Set(ByVal Value As String)
            m_strData = Value
        End Set
    End Property

    ''' <summary>
    ''' The brackets are needed because Date is a Visual Basic keyword. Callers still write
    ''' obj.Date.
    ''' </summary>
    Public Property [Date]() As String
        Get
            Return m_strDate
        End Get
        Set(ByVal Value As String)
            m_strDate = Value
        End Set
    End Property

    Public Property Time() As String
        Get
            Return m_strTime
        End Get
        Set(ByVal Value As String)
            m_strTime = Value
        End Set
    End Property

End Class
End Namespace
