Imports System.Data.SQLite
Imports System.IO
Imports System.Threading
Imports Lorvelio.Api.LogService
Imports Lorvelio.Api.LogService.Data
Imports Xunit

' Each test points the part's DatabasePath setting at a folder here and starts from the empty database the part ships.
' (Mono reads a library's settings from the entry program's config, which a test domain lacks, so the test sets it.)
Public Class CLogServiceTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, and the constructor below copies a fresh ApiLog2
    ''' over this fixed path every time.
    ''' </summary>
    Private Const Folder As String = "/tmp/LorvelioApiLogService.Tests"
    Private ReadOnly m_strDatabase As String = Path.Combine(Folder, "ApiLog2")

    Public Sub New()
        ' Reaches the library's settings object by reflection and points DatabasePath at Folder
        ' before any CLogService is built.
        Dim objSettings As Configuration.ApplicationSettingsBase = GetType(CLogService).Assembly.GetType("Lorvelio.Api.LogService.My.MySettings").GetProperty("Default").GetValue(Nothing)
        objSettings("DatabasePath") = Folder
        Directory.CreateDirectory(Folder)
        ' Overwrites any database left by an earlier test with the empty one shipped next to the
        ' test assembly.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ApiLog2"), m_strDatabase, True)
    End Sub

    ''' <summary>
    ''' Log only queues entries, so this polls GetLogs up to 100 times, 100 ms apart, and returns
    ''' the last result even when it is short of intCount, which leaves the count to the caller's
    ''' assert.
    ''' </summary>
    Private Shared Function WaitForLogs(ByVal objService As CLogService, ByVal intCount As Integer) As List(Of CLogRecord)
        Dim lstLogs As List(Of CLogRecord) = Nothing
        For intTry As Integer = 1 To 100
            ' A two-minute window around now, empty filters and level 9 select every entry the
            ' test wrote.
            lstLogs = objService.GetLogs(Now.AddMinutes(-1), Now.AddMinutes(1), "", "", "", "", "", 9)
            If lstLogs.Count >= intCount Then Exit For
            Thread.Sleep(100)
        Next
        Return lstLogs
    End Function

    Private Sub Execute(ByVal strSql As String)
        ' Each statement opens and closes its own connection, so the test holds no lock while the
        ' service writes.
        Using objConnection As New SQLiteConnection("datasource=" & m_strDatabase)
            objConnection.Open()
            Using objCommand As New SQLiteCommand(strSql, objConnection)
                objCommand.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Log_QueuedCallIsStoredByWriterThread()
        Dim objService As New CLogService()
        objService.Log("App", "CMachine", "GetName", "in=1", "done", 1)

        Dim objRecord As CLogRecord = WaitForLogs(objService, 1).Single()
        Assert.Equal("App", objRecord.AppName)
        Assert.Equal("CMachine", objRecord.ClassName)
        Assert.Equal("GetName", objRecord.MethodName)
        Assert.Equal("in=1", objRecord.IOParameters)
        Assert.Equal("done", objRecord.Message)
        Assert.Equal(1, objRecord.LoggingLevel)
        ' DateLogged is stamped by the service, so it must fall within the last minute.
        Assert.InRange(objRecord.DateLogged, Now.AddMinutes(-1), Now)
    End Sub

    <Fact>
    Public Sub Log_RecordsAreStoredAfterAFailedWrite()
        Dim objService As New CLogService()
        ' With the table renamed, the writer's insert fails; the 2.5 s pause lets it try and fail
        ' before the table comes back, and only "after" is asserted.
        Execute("ALTER TABLE Logging RENAME TO Held")
        objService.Log("App", "CMachine", "GetName", "", "while missing", 1)
        Thread.Sleep(2500)
        Execute("ALTER TABLE Held RENAME TO Logging")
        objService.Log("App", "CMachine", "GetName", "", "after", 1)

        Assert.Contains("after", WaitForLogs(objService, 1).Select(Function(objRecord) objRecord.Message))
    End Sub

    <Fact>
    Public Sub GetLogs_FiltersByDateRangePrefixAndLevel()
        Dim objService As New CLogService()
        objService.Log("LatheApp", "CSpindle", "GetRate", "", "ok", 0)
        objService.Log("MillApp", "CSpindle", "GetRate", "", "ok", 2)
        objService.Log("O'Brien", "CAxis", "Move", "x=5", "moved", 1)
        WaitForLogs(objService, 3)

        Dim dtFrom As DateTime = Now.AddMinutes(-1)
        Dim dtTo As DateTime = Now.AddMinutes(1)
        Assert.Equal("LatheApp", objService.GetLogs(dtFrom, dtTo, "Lat", "", "", "", "", 9).Single().AppName)
        ' Spaces around the filter are trimmed, and the apostrophe must not break the query.
        Assert.Equal("O'Brien", objService.GetLogs(dtFrom, dtTo, " O'B ", "", "", "", "", 9).Single().AppName)
        ' Prefixes on class, method and message together match both spindle entries.
        Assert.Equal(2, objService.GetLogs(dtFrom, dtTo, "", "CSpindle", "Get", "", "ok", 9).Count)
        Assert.Equal("CAxis", objService.GetLogs(dtFrom, dtTo, "", "", "", "x=", "mov", 9).Single().ClassName)
        ' Level 1 keeps the entries at levels 0 and 1 and drops the one at level 2.
        Assert.Equal(2, objService.GetLogs(dtFrom, dtTo, "", "", "", "", "", 1).Count)
        ' A window that ends a minute ago holds none of the entries.
        Assert.Empty(objService.GetLogs(dtFrom.AddDays(-1), dtFrom, "", "", "", "", "", 9))
    End Sub

    <Fact>
    Public Sub New_TrimsAllButNewestHundredThousandRows()
        Using objConnection As New SQLiteConnection("datasource=" & m_strDatabase)
            objConnection.Open()
            Using objCommand As New SQLiteCommand("INSERT INTO Logging (seq_id, appn_name) VALUES (1, 'old'), (100001, 'kept'), (100002, 'new')", objConnection)
                objCommand.ExecuteNonQuery()
            End Using
        End Using

        ' Row 1 lies more than 100000 ids below the newest id, 100002, so the constructor's trim
        ' removes it and keeps 100001 and 100002.
        Dim objService As New CLogService()

        Using objConnection As New SQLiteConnection("datasource=" & m_strDatabase)
            objConnection.Open()
            Using objCommand As New SQLiteCommand("SELECT group_concat(appn_name) FROM Logging", objConnection)
                Assert.Equal("kept,new", objCommand.ExecuteScalar())
            End Using
        End Using
    End Sub
End Class
