' Reads machining report records for the MacMan subsystem through the CBase API object and returns
' them as CMachining objects. Each of three report periods maps to its own set of major indexes.
' GetMaxCount and GetCount read slots 0 and 1 of one count item per period, while
' GetMachiningReport and GetMachiningReports read eight fields per record at minor index record
' number minus one. Each of the four reading methods holds m_objBaseLock for its whole body, calls
' m_objApi.Update with 4 before its reads, passes each error code to CheckErrorCode, sends any
' exception to AllExceptionHandler, and logs in Finally. GetMachiningReports calls GetCount under
' the same lock to bound the range it will read.
Option Explicit On

Imports Lorvelio.DataApi
Imports Lorvelio.CGDATAPI.Enumerations
Imports System.Text


Namespace DataAPI.MacMan
''' <summary>
''' Plain holder for one machining report record. The report methods fill it one field at a time, so
''' a field whose read is cut short by an exception keeps the value set in New.
''' </summary>
Public Class CMachining
    ''' <summary>
    ''' Filled from a 16-bit GetSInt read, widened by ConvertInt16ToInt32.
    ''' </summary>
    Private m_intNumberOfWork As Integer
    ''' <summary>
    ''' Holds a Long and is filled from a 32-bit GetInt read, widened by ConvertInt32ToInt64;
    ''' CuttingTime below is filled the same way.
    ''' </summary>
    Private m_intRunningTime As Long
    Private m_intCuttingTime As Long
    ''' <summary>
    ''' Typed Integer, unlike the two Long time fields, so the Long that the report methods produce
    ''' with ConvertInt32ToInt64 is converted back to Integer when it is assigned here.
    ''' </summary>
    Private m_intOperatingTime As Integer

    ''' <summary>
    ''' The file name and the program name come from separate string reads at different major
    ''' indexes.
    ''' </summary>
    Private m_strMainProgramFileName As String
    Private m_strMainProgramName As String
	''' <summary>
	''' The start date and time are kept exactly as the API returns them, as strings, with no
	''' parsing.
	''' </summary>
	Private m_strStartDate As String
	Private m_strStartTime As String

    Public Property NumberOfWork() As Integer
        Get
            Return (m_intNumberOfWork)
        End Get
        Set(ByVal Value As Integer)
            m_intNumberOfWork = Value
        End Set
    End Property

    Public Property RunningTime() As Long
        Get
            Return (m_intRunningTime)
        End Get
        Set(ByVal Value As Long)
            m_intRunningTime = Value
        End Set
    End Property

    Public Property CuttingTime() As Long
        Get
            Return (m_intCuttingTime)
        End Get
        Set(ByVal Value As Long)
            m_intCuttingTime = Value
        End Set
    End Property

    Public Property OperatingTime() As Integer
        Get
            Return (m_intOperatingTime)
        End Get
        Set(ByVal Value As Integer)
            m_intOperatingTime = Value
        End Set
    End Property

	Public Property MainProgramFileName() As String
		Get
			Return (m_strMainProgramFileName)
		End Get
		Set(ByVal Value As String)
			m_strMainProgramFileName = Value
		End Set
	End Property

	Public Property MainProgramName() As String
		Get
			Return (m_strMainProgramName)
		End Get
		Set(ByVal Value As String)
			m_strMainProgramName = Value
		End Set
	End Property

	Public Property StartDate() As String
		Get
			Return (m_strStartDate)
		End Get
		Set(ByVal Value As String)
			m_strStartDate = Value
		End Set
	End Property

	Public Property StartTime() As String
		Get
			Return (m_strStartTime)
		End Get
		Set(ByVal Value As String)
			m_strStartTime = Value
		End Set
	End Property

    ''' <summary>
    ''' Starts every number at zero and every string empty, which is what a caller sees for any
    ''' field that was never read.
    ''' </summary>
    Public Sub New()

        m_intNumberOfWork = 0
        m_intRunningTime = 0
        m_intCuttingTime = 0
        m_intOperatingTime = 0
        m_strMainProgramFileName = ""
        m_strMainProgramName = ""
        m_strStartDate = ""
        m_strStartTime = ""

    End Sub

End Class

''' <summary>
''' Thin reader over the API object it inherits from CBase; m_objApi, m_objBaseLock, m_nSubSystem
''' and the logging and error helpers all come from the base class.
''' </summary>
Public Class CMachiningReport
    Inherits CBase

    ''' <summary>
    ''' Registers the class ID and name with CBase, then sets both subsystem fields to NC_MACMAN.
    ''' m_nSubSystem is the last argument of every m_objApi call below.
    ''' </summary>
    Public Sub New()

        MyBase.New(CMACHININGREPORT_CLASS_ID, "CMachiningReport")
        m_intCurrentSubSystem = NC_MACMAN
        m_nSubSystem = NC_MACMAN

    End Sub

    ''' <summary>
    ''' Reads slot 0 (sub index 0) of the period's MAX_MACHINING_REPORT_DATA item and returns it as
    ''' an Integer; GetCount reads slot 1 of the same item.
    ''' </summary>
    Public Function GetMaxCount(ByVal enReportPeriod As ReportPeriodEnum) As Integer

        ' The lock is held for the whole call, including the Finally logging, so calls on one
        ' instance run one at a time. It is re-entrant for the same thread, which lets
        ' GetMachiningReports call GetCount while already holding it.
        SyncLock m_objBaseLock

            Dim bException As Boolean

            Dim strMessage As String = ""
            Dim strMessage2 As String = ""
            Dim strMessage3 As String = ""
            Dim strMessage4 As String = ""
            Dim strMethodName As String = "GetMaxCount"

            ' Stays 0 unless GetSInt fills it, so a rejected or failed call returns 0 whenever
            ' AllExceptionHandler returns instead of rethrowing.
            Dim shtReturn As Short = 0
            ' The Select below compares this plain Integer with the enum values, so a number cast
            ' into the enum that matches none of them falls into Case Else.
            Dim intReportPeriod As Integer = CType(enReportPeriod, Integer)
            Dim shtErrorCode As Short

            Try
                ' The parentheses stay empty because the period argument is not written into the
                ' log text; only the subsystem is.
                strMessage += "("

                strMessage += ") - "
                strMessage += String.Format("Subsystem {0}", m_nSubSystem)

                ' The method name is put in front here, and strMessage2 is the context handed to
                ' CheckErrorCode and ThrowNE.
                strMessage2 = strMethodName & strMessage

                ' Update runs and is checked before the period is looked at, so even an invalid
                ' period costs one Update call.
                shtErrorCode = m_objApi.Update(CShort(4), m_nSubSystem)

                CheckErrorCode(shtErrorCode, strMessage2)

                ' Each period has its own count item. Minor index 0 selects the item, and the
                ' third argument picks the slot: 0 here, 1 in GetCount.
                Select Case intReportPeriod
                    Case ReportPeriodEnum.enPeriodThisReadOnly
                        shtErrorCode = m_objApi.GetSInt(CShort(MACMAN_MACHINING_REPORT_TODAY_MAX_MACHINING_REPORT_DATA_MAJOR_INDEX), CType(0, Short), CType(0, Short), shtReturn, m_nSubSystem)

                    Case ReportPeriodEnum.enPeriodTenPartsReadOnly
                        shtErrorCode = m_objApi.GetSInt(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_MAX_MACHINING_REPORT_DATA_MAJOR_INDEX), CType(0, Short), CType(0, Short), shtReturn, m_nSubSystem)

                    Case ReportPeriodEnum.enPeriodThisAndPreviousReadOnly
                        shtErrorCode = m_objApi.GetSInt(CShort(MACMAN_MACHINING_REPORT_PERIOD_MAX_MACHINING_REPORT_DATA_MAJOR_INDEX), CType(0, Short), CType(0, Short), shtReturn, m_nSubSystem)

                    ' Any other value reaches ThrowNE with the number in its text, and no GetSInt
                    ' call is made.
                    Case Else
                        strMessage3 = String.Format("Invalid report period: {0}", intReportPeriod)
                        ThrowNE(strMessage2, strMessage3)
                End Select

                ' One check after the Select covers whichever GetSInt call ran.
                CheckErrorCode(shtErrorCode, strMessage2)

            Catch excepte As Exception
                ' Marks the Finally log entry as failed; AllExceptionHandler decides what happens
                ' to the exception after that.
                bException = True
                AllExceptionHandler(strMethodName, strMessage, excepte)
            Finally
                ' Runs on success and on failure, so each call leaves one logGet entry that shows
                ' the value about to be returned.
                strMessage4 += String.Format("Return: {0} ", shtReturn)
                LogMessage(strMethodName, strMessage, strMessage4, LoggingLevelEnum.logGet, bException)
            End Try

            ' The Short read from the API is widened to the Integer return type here.
            Return (shtReturn)

        End SyncLock

    End Function

    ''' <summary>
    ''' Same steps as GetMaxCount, but reads sub index 1 of the same count item per period.
    ''' GetMachiningReports uses this value as the upper bound for record numbers.
    ''' </summary>
    Public Function GetCount(ByVal enReportPeriod As ReportPeriodEnum) As Integer

        SyncLock m_objBaseLock

            Dim bException As Boolean

            Dim strMessage As String = ""
            Dim strMessage2 As String = ""
            Dim strMessage3 As String = ""
            Dim strMessage4 As String = ""
            Dim strMethodName As String = "GetCount"

            ' Stays 0 on any rejected or failed read, and GetMachiningReports then treats the
            ' period as holding no records.
            Dim shtReturn As Short = 0
            Dim intReportPeriod As Integer = CType(enReportPeriod, Integer)
            Dim shtErrorCode As Short

            Try
                strMessage += "("

                strMessage += ") - "
                strMessage += String.Format("Subsystem {0}", m_nSubSystem)

                strMessage2 = strMethodName & strMessage

                shtErrorCode = m_objApi.Update(CShort(4), m_nSubSystem)

                CheckErrorCode(shtErrorCode, strMessage2)

                Select Case intReportPeriod
                    Case ReportPeriodEnum.enPeriodThisReadOnly
                        ' The only difference from the matching GetMaxCount call is the sub index,
                        ' 1 instead of 0; the other two periods below follow the same pattern.
                        shtErrorCode = m_objApi.GetSInt(CShort(MACMAN_MACHINING_REPORT_TODAY_MAX_MACHINING_REPORT_DATA_MAJOR_INDEX), CType(0, Short), CType(1, Short), shtReturn, m_nSubSystem)

                    Case ReportPeriodEnum.enPeriodTenPartsReadOnly
                        shtErrorCode = m_objApi.GetSInt(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_MAX_MACHINING_REPORT_DATA_MAJOR_INDEX), CType(0, Short), CType(1, Short), shtReturn, m_nSubSystem)

                    Case ReportPeriodEnum.enPeriodThisAndPreviousReadOnly
                        shtErrorCode = m_objApi.GetSInt(CShort(MACMAN_MACHINING_REPORT_PERIOD_MAX_MACHINING_REPORT_DATA_MAJOR_INDEX), CType(0, Short), CType(1, Short), shtReturn, m_nSubSystem)

                    Case Else
                        ' As in GetMaxCount, an unknown period is refused after the Update call
                        ' and before any read.
                        strMessage3 = String.Format("Invalid report period: {0}", intReportPeriod)
                        ThrowNE(strMessage2, strMessage3)
                End Select

                CheckErrorCode(shtErrorCode, strMessage2)

            Catch excepte As Exception
                bException = True
                AllExceptionHandler(strMethodName, strMessage, excepte)
            Finally
                strMessage4 += String.Format("Return: {0} ", shtReturn)
                LogMessage(strMethodName, strMessage, strMessage4, LoggingLevelEnum.logGet, bException)
            End Try

            ' With a count of 0, every range given to GetMachiningReports fails one of its checks.
            ' From 1 to 1 asks for 1 record, which is more than 0, and a reversed range fails the
            ' order check.
            Return (shtReturn)

        End SyncLock

    End Function

    ''' <summary>
    ''' Reads one record of the chosen period at 1-based position intIndex, pulling eight fields
    ''' with separate API calls at minor index intIndex - 1. The index is not compared with GetCount
    ''' here, so a bad index shows up only as an API error code or as an overflow in the Short
    ''' conversion.
    ''' </summary>
    Public Function GetMachiningReport(ByVal intIndex As Integer, ByVal enReportPeriod As ReportPeriodEnum) As CMachining

        SyncLock m_objBaseLock

            Dim bException As Boolean

            Dim strMessage As String = ""
            Dim strMessage2 As String = ""
            Dim strMessage3 As String = ""
            Dim strMessage4 As String = ""
            Dim strMethodName As String = "GetMachiningReport"

            Dim shtReturn As Short = 0
            Dim intReturn As Integer = 0
            Dim strReturn As String = ""
            ' A new record for each call. Fields that an exception keeps from being read keep
            ' their defaults from New.
            Dim enReturn As New CMachining

            Dim intReportPeriod As Integer = CType(enReportPeriod, Integer)
            Dim shtErrorCode As Short

            Try
                strMessage += "("
                ' Both arguments go into the log text here, unlike in the count methods.
                strMessage += String.Format("intIndex {0}", intIndex.ToString)
                strMessage += ",  "
                strMessage += String.Format("enReportPeriod {0}", enReportPeriod)
                strMessage += ") - "
                strMessage += String.Format("Subsystem {0}", m_nSubSystem)

                ' Unlike the count methods, strMessage2 here has no method name and holds only the
                ' argument and subsystem text.
                strMessage2 += strMessage

                ' As in the count methods, Update is checked before the period is examined.
                shtErrorCode = m_objApi.Update(CShort(4), m_nSubSystem)

                CheckErrorCode(shtErrorCode, strMessage2)

                Select Case intReportPeriod
                    Case ReportPeriodEnum.enPeriodThisReadOnly

                        ' Record 1 becomes minor index 0. An intIndex below -32767 or above 32768
                        ' puts intIndex - 1 outside the Short range, so CType throws
                        ' OverflowException and the Catch takes over.
                        shtErrorCode = m_objApi.GetSInt(CShort(MACMAN_MACHINING_REPORT_TODAY_NUMBER_OF_WORK_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), shtReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        ' The work count is a 16-bit read; the three times that follow are 32-bit
                        ' reads.
                        enReturn.NumberOfWork = ConvertInt16ToInt32(shtReturn)

                        shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_TODAY_RUNNING_TIME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        enReturn.RunningTime = ConvertInt32ToInt64(intReturn)

                        shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_TODAY_OPERATING_TIME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        ' OperatingTime is an Integer property, so the Long returned by
                        ' ConvertInt32ToInt64 is converted back to Integer on this assignment.
                        enReturn.OperatingTime = ConvertInt32ToInt64(intReturn)

                        shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_TODAY_CUTTING_TIME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        enReturn.CuttingTime = ConvertInt32ToInt64(intReturn)

                        ' GetByString takes one more Short than GetSInt and GetInt and gets 0 for
                        ' it in every call. The same strReturn variable receives all four string
                        ' reads in turn.
                        shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_TODAY_MAIN_PROGRAM_FILE_NAME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
						enReturn.MainProgramFileName = strReturn
						
                        shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_TODAY_MAIN_PROGRAM_NAME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
						enReturn.MainProgramName = strReturn


						' The start date and time are read after the program names; the eight
						' reads follow the same order in all three periods.
						shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_TODAY_START_DATE_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
						CheckErrorCode(shtErrorCode, strMessage2)
						enReturn.StartDate = strReturn

						shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_TODAY_START_TIME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
						CheckErrorCode(shtErrorCode, strMessage2)
						enReturn.StartTime = strReturn

					' The same eight reads in the same order, against the PREVIOUS major indexes.
					Case ReportPeriodEnum.enPeriodTenPartsReadOnly

                        shtErrorCode = m_objApi.GetSInt(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_NUMBER_OF_WORK_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), shtReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        enReturn.NumberOfWork = ConvertInt16ToInt32(shtReturn)

                        shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_RUNNING_TIME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        enReturn.RunningTime = ConvertInt32ToInt64(intReturn)

                        shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_OPERATING_TIME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        enReturn.OperatingTime = ConvertInt32ToInt64(intReturn)

                        shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_CUTTING_TIME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        enReturn.CuttingTime = ConvertInt32ToInt64(intReturn)

						shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_MAIN_PROGRAM_FILE_NAME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        enReturn.MainProgramFileName = strReturn

						shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_MAIN_PROGRAM_NAME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        enReturn.MainProgramName = strReturn

						shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_START_DATE_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
						CheckErrorCode(shtErrorCode, strMessage2)
						enReturn.StartDate = strReturn

						shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_START_TIME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
						CheckErrorCode(shtErrorCode, strMessage2)
						enReturn.StartTime = strReturn

					' The same eight reads in the same order, against the PERIOD major indexes.
					Case ReportPeriodEnum.enPeriodThisAndPreviousReadOnly

                        shtErrorCode = m_objApi.GetSInt(CShort(MACMAN_MACHINING_REPORT_PERIOD_NUMBER_OF_WORK_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), shtReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        enReturn.NumberOfWork = ConvertInt16ToInt32(shtReturn)

                        shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_PERIOD_RUNNING_TIME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        enReturn.RunningTime = ConvertInt32ToInt64(intReturn)

                        shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_PERIOD_OPERATING_TIME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        enReturn.OperatingTime = ConvertInt32ToInt64(intReturn)

                        shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_PERIOD_CUTTING_TIME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        enReturn.CuttingTime = ConvertInt32ToInt64(intReturn)

                        shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PERIOD_MAIN_PROGRAM_FILE_NAME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        enReturn.MainProgramFileName = strReturn

                        shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PERIOD_MAIN_PROGRAM_NAME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
                        CheckErrorCode(shtErrorCode, strMessage2)
                        enReturn.MainProgramName = strReturn

						shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PERIOD_START_DATE_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
						CheckErrorCode(shtErrorCode, strMessage2)
						enReturn.StartDate = strReturn

						shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PERIOD_START_TIME_MAJOR_INDEX), CType(intIndex - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
						CheckErrorCode(shtErrorCode, strMessage2)
						enReturn.StartTime = strReturn

					' An invalid period is refused before any field read, so only the Update call
					' has run.
					Case Else
                        strMessage3 = String.Format("Invalid report period: {0}", intReportPeriod)
                        ThrowNE(strMessage2, strMessage3)
                End Select

            Catch excepte As Exception
                ' If the handler returns, the method still returns enReturn, with the fields read
                ' before the failure filled in and the rest at their defaults.
                bException = True
                AllExceptionHandler(strMethodName, strMessage, excepte)
            Finally
                ' strReturn holds only the last string read, which is StartTime after a full read.
                ' So this log entry shows that one field, not the whole record.
                strMessage4 += String.Format("Return: {0} ", strReturn)
                LogMessage(strMethodName, strMessage, strMessage4, LoggingLevelEnum.logGet, bException)
            End Try

            Return (enReturn)
        End SyncLock

    End Function

    ''' <summary>
    ''' Reads records intFromIndex through intToIndex of one period, counting from 1 and including
    ''' both ends, into an ArrayList of CMachining. The range is first checked against GetCount.
    ''' Then one Update call is made, and the eight reads of GetMachiningReport are repeated for
    ''' each record.
    ''' </summary>
    Public Function GetMachiningReports(ByVal intFromIndex As Integer, ByVal intToIndex As Integer, ByVal enReportPeriod As ReportPeriodEnum) As ArrayList

        SyncLock m_objBaseLock

            Dim bException As Boolean

            Dim strMessage As String = ""
            Dim strMessage2 As String = ""
            Dim strMessage3 As String = ""
            Dim strMessage4 As String = ""
            ' Logged under the same name as GetMachiningReport, so entries from the two methods
            ' share one label.
            Dim strMethodName As String = "GetMachiningReport"

            Dim shtReturn As Short = 0
            Dim intReturn As Integer = 0
            Dim strReturn As String = ""
            ' Replaced at the top of each pass of the loop; the Finally block reuses this variable
            ' to walk the list when logging.
            Dim enReturn As New CMachining

            ' Returned even after a failure, holding only the records completed before the
            ' exception.
            Dim alReturn As New ArrayList

            Dim intReportPeriod As Integer = CType(enReportPeriod, Integer)
            Dim shtErrorCode As Short
            Dim intCount As Integer = 0
			' intTotalCount bounds the upper index. intRequestedCount is compared with it before
			' the order check, so a reversed range reaches that check with a negative size.
			Dim intTotalCount As Integer
			Dim i, intRequestedCount As Integer

            Try
                strMessage += "("
                strMessage += String.Format("intFromIndex {0}", intFromIndex.ToString)
                strMessage += ",  "
                strMessage += String.Format("intToIndex {0}", intToIndex.ToString)
                strMessage += ",  "
                strMessage += String.Format("enReportPeriod {0}", enReportPeriod)
                strMessage += ") - "
                strMessage += String.Format("Subsystem {0}", m_nSubSystem)

                strMessage2 += strMessage

                ' GetCount takes m_objBaseLock again on this thread, makes its own Update call and
                ' writes its own log entry before any check here.
                intTotalCount = GetCount(enReportPeriod)
                ' The number of records asked for: from 3 to 7 gives 5.
                intRequestedCount = intToIndex - intFromIndex + 1

                ' With a count of 10, from 3 to 7 asks for 5 records and passes. From 8 to 12 also
                ' asks for 5 and passes here; only the range check below rejects it.
                If intRequestedCount > intTotalCount Then
                    ThrowNE(strMessage2, String.Format("Max records can be obtained is {0} ", intTotalCount))
                End If

                ' A reversed range such as from 7 to 3 gives -3 above, so it passes the size check
                ' and is refused here.
                If intToIndex < intFromIndex Then
                    ThrowNE(strMessage2, String.Format("Invalid from/to record index: FromIndex = {0}, ToIndex = {1}", intFromIndex, intToIndex))
                End If

                ' Zero and negative indexes, and a to index past the count, are rejected only here,
                ' after the two checks above. From 0 to 0 passes both of them whenever the count is
                ' at least 1.
                If (intToIndex <= 0) Or (intFromIndex <= 0) Or (intToIndex > intTotalCount) Then
                    ThrowNE(strMessage2, String.Format("Invalid from/to record index: FromIndex = {0}, ToIndex = {1}", intFromIndex, intToIndex))
                End If

                ' This Update comes after the range checks, so a refused range has cost only the
                ' Update inside GetCount.
                shtErrorCode = m_objApi.Update(CShort(4), m_nSubSystem)

                CheckErrorCode(shtErrorCode, strMessage2)

                ' Record number i maps to minor index i - 1 in every field read, matching
                ' GetMachiningReport.
                For i = intFromIndex To intToIndex
                    ' A new object is needed on each pass because ArrayList.Add stores the
                    ' reference. Reusing one object would leave every entry pointing at the last
                    ' record read.
                    enReturn = New CMachining
                    Select Case intReportPeriod
                        Case ReportPeriodEnum.enPeriodThisReadOnly

                            shtErrorCode = m_objApi.GetSInt(CShort(MACMAN_MACHINING_REPORT_TODAY_NUMBER_OF_WORK_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), shtReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.NumberOfWork = ConvertInt16ToInt32(shtReturn)

                            shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_TODAY_RUNNING_TIME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.RunningTime = ConvertInt32ToInt64(intReturn)

                            shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_TODAY_OPERATING_TIME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.OperatingTime = ConvertInt32ToInt64(intReturn)

                            shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_TODAY_CUTTING_TIME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.CuttingTime = ConvertInt32ToInt64(intReturn)

                            shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_TODAY_MAIN_PROGRAM_FILE_NAME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.MainProgramFileName = strReturn

                            shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_TODAY_MAIN_PROGRAM_NAME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.MainProgramName = strReturn

							shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_TODAY_START_DATE_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
							CheckErrorCode(shtErrorCode, strMessage2)
							enReturn.StartDate = strReturn

							shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_TODAY_START_TIME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
							CheckErrorCode(shtErrorCode, strMessage2)
							enReturn.StartTime = strReturn

						' The same eight reads against the PREVIOUS major indexes.
						Case ReportPeriodEnum.enPeriodTenPartsReadOnly

                            shtErrorCode = m_objApi.GetSInt(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_NUMBER_OF_WORK_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), shtReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.NumberOfWork = ConvertInt16ToInt32(shtReturn)

                            shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_RUNNING_TIME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.RunningTime = ConvertInt32ToInt64(intReturn)

                            shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_OPERATING_TIME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.OperatingTime = ConvertInt32ToInt64(intReturn)

                            shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_CUTTING_TIME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.CuttingTime = ConvertInt32ToInt64(intReturn)

                            shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_MAIN_PROGRAM_FILE_NAME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.MainProgramFileName = strReturn

                            shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_MAIN_PROGRAM_NAME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.MainProgramName = strReturn

							shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_START_DATE_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
							CheckErrorCode(shtErrorCode, strMessage2)
							enReturn.StartDate = strReturn

							shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PREVIOUS_START_TIME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
							CheckErrorCode(shtErrorCode, strMessage2)
							enReturn.StartTime = strReturn

						' The same eight reads against the PERIOD major indexes.
						Case ReportPeriodEnum.enPeriodThisAndPreviousReadOnly

                            shtErrorCode = m_objApi.GetSInt(CShort(MACMAN_MACHINING_REPORT_PERIOD_NUMBER_OF_WORK_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), shtReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.NumberOfWork = ConvertInt16ToInt32(shtReturn)

                            shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_PERIOD_RUNNING_TIME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.RunningTime = ConvertInt32ToInt64(intReturn)

                            shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_PERIOD_OPERATING_TIME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.OperatingTime = ConvertInt32ToInt64(intReturn)

                            shtErrorCode = m_objApi.GetInt(CShort(MACMAN_MACHINING_REPORT_PERIOD_CUTTING_TIME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), intReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.CuttingTime = ConvertInt32ToInt64(intReturn)

                            shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PERIOD_MAIN_PROGRAM_FILE_NAME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.MainProgramFileName = strReturn

                            shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PERIOD_MAIN_PROGRAM_NAME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
                            CheckErrorCode(shtErrorCode, strMessage2)
                            enReturn.MainProgramName = strReturn

							shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PERIOD_START_DATE_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
							CheckErrorCode(shtErrorCode, strMessage2)
							enReturn.StartDate = strReturn

							shtErrorCode = m_objApi.GetByString(CShort(MACMAN_MACHINING_REPORT_PERIOD_START_TIME_MAJOR_INDEX), CType(i - 1, Short), CType(0, Short), CType(0, Short), strReturn, m_nSubSystem)
							CheckErrorCode(shtErrorCode, strMessage2)
							enReturn.StartTime = strReturn

						Case Else
                            strMessage3 = String.Format("Invalid report period: {0}", intReportPeriod)
                            ThrowNE(strMessage2, strMessage3)
                    End Select

                    ' Added after the Select, so a record whose reads are cut short by an
                    ' exception never enters the list.
                    alReturn.Add(enReturn)
                Next

            Catch excepte As Exception
                ' The exception ends the loop. alReturn keeps the records added before it and is
                ' still returned below if the handler does not rethrow.
                bException = True
                AllExceptionHandler(strMethodName, strMessage, excepte)
            Finally
                strMessage4 += String.Format("Return: {0} ", strReturn)

                ' Record details are logged only at logDebug or above. Below that level this
                ' method writes no log entry of its own, and only GetCount's entry appears.
                If GetLoggingLevel() >= LoggingLevelEnum.logDebug Then
                    Dim sb As StringBuilder
                    sb = New StringBuilder

                    ' i walks the list from position 0, while intCount below walks the record
                    ' numbers starting at intFromIndex.
                    intCount = 0
                    i = 0

                    If alReturn.Count > 0 Then
                        ' The bound comes from alReturn.Count, not from intToIndex, so a partial
                        ' result logs only the records it holds. From 3 with two records read
                        ' gives lines labelled 3 and 4, taken from list items 0 and 1.
                        For intCount = intFromIndex To intFromIndex + alReturn.Count - 1
                            ' The ArrayList holds Object, so each item is cast back to CMachining
                            ' before its fields are formatted.
                            enReturn = CType(alReturn.Item(i), CMachining)

                            sb.Append(String.Format("Report Index {0}: ", intCount.ToString))
                            sb.Append(String.Format("NumberOfWork - {0}, ", enReturn.NumberOfWork.ToString))
                            sb.Append(String.Format("RunningTime - {0}, ", enReturn.RunningTime.ToString))
                            sb.Append(String.Format("OperatingTime - {0}, ", enReturn.OperatingTime.ToString))
                            sb.Append(String.Format("CuttingTime - {0}, ", enReturn.CuttingTime.ToString))
                            sb.Append(String.Format("MainProgramFileName - {0}, ", enReturn.MainProgramFileName))
							sb.Append(String.Format("MainProgramName - {0}, ", enReturn.MainProgramName))
							sb.Append(String.Format("StartDate - {0}, ", enReturn.StartDate))
							' Each line ends with vbCrLf after StartTime; the other fields are
							' separated by commas.
							sb.Append(String.Format("StartTime - {0}" & vbCrLf, enReturn.StartTime))
							i += 1

                            ' One log entry per record. Clearing sb after each entry keeps later
                            ' entries from repeating earlier records.
                            strMessage4 = sb.ToString
                            LogMessage(strMethodName, strMessage, strMessage4, LoggingLevelEnum.logGet, bException)
                            sb.Clear()
                        Next
                    Else
                        ' Logged when the list is empty, whether the range was refused or the
                        ' first record failed.
                        strMessage4 = "No Record"
                        LogMessage(strMethodName, strMessage, strMessage4, LoggingLevelEnum.logGet, bException)
                    End If
                End If
            End Try

            ' The caller gets a new list on each call, returned while the lock is still held.
            Return (alReturn)
        End SyncLock

    End Function

End Class
End Namespace
