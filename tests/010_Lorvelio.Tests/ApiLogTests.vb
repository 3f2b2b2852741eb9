''' <summary>
''' ApiLog against the Firebird server on this machine (127.0.0.1:3050, SYSDBA password from
''' /etc/firebird/3.0/SYSDBA.password). Each test creates its own log.fdb from logging.sql.
''' </summary>
Public Class ApiLogTests

    ''' <summary>
    ''' Each test gets its own GUID-named folder and database; the trailing slash matters because
    ''' ConnectionString appends "log.fdb" straight to the folder.
    ''' </summary>
    Private Shared Function CreateLogDatabase() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "apilog-" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(strFolder)
        ApiLogDatabase.Create(strFolder)
        ApiLog.flag = False
        Return strFolder
    End Function

    ''' <summary>
    ''' Opens a fresh connection for each statement and returns the first column of the first row,
    ''' or Nothing when there is no row.
    ''' </summary>
    Private Shared Function Query(ByVal strFolder As String, ByVal strSql As String) As Object
        Using objConnection As New FbConnection(ApiLogDatabase.ConnectionString(strFolder))
            objConnection.Open()
            Using objCommand As New FbCommand(strSql, objConnection)
                Return objCommand.ExecuteScalar()
            End Using
        End Using
    End Function

    <Fact>
    Public Sub LogWritesLevelsUpToTheCurrentOneAndFollowsTheRegistry()
        Dim strFolder As String = CreateLogDatabase()
        Dim objLog As ApiLog = ApiLog.GetInstance(strFolder)

        ' Levels 1 to 4 are logged, but only 1 and 2 are stored, as the next assert shows, so the
        ' starting level is 2.
        For intLevel As Integer = 1 To 4
            objLog.log("TestApp", "Method" & intLevel, "CApiLogTest", "(io)", "message", CType(intLevel, ApiLog.loggingRequestType))
        Next
        ' list() joins the levels in the subquery's seq_id order.
        Assert.Equal("1,2", Query(strFolder, "select list(logging_level, ',') from (select logging_level from logging order by seq_id)"))
        ' log takes the method name before the class name, so its second argument lands in
        ' method_name and its third in class_name.
        Assert.Equal("TestApp|CApiLogTest|Method2", Query(strFolder, "select appn_name || '|' || class_name || '|' || method_name from logging where logging_level = 2"))

        Dim objRegistry As New macman.registryEngine
        ' The level change reaches ApiLog asynchronously, so the loop waits up to 10 seconds,
        ' checking every 100 ms, before it logs at level 3.
        objRegistry.WriteValue(objRegistry.HKeyLocalMachine, "SOFTWARE\VELNENEX\LoggingService", "logging_level", "4")
        Dim dtmEnd As DateTime = DateTime.Now.AddSeconds(10)
        While objLog.currentLogLevel <> 4 AndAlso DateTime.Now < dtmEnd
            Threading.Thread.Sleep(100)
        End While
        objLog.log("TestApp", "Method3", "CApiLogTest", "(io)", "message", ApiLog.loggingRequestType.logGet)
        Assert.Equal("1,2,3", Query(strFolder, "select list(logging_level, ',') from (select logging_level from logging order by seq_id)"))
    End Sub

    <Fact>
    Public Sub NewInstanceKeepsTheNewestRows()
        Dim strFolder As String = CreateLogDatabase()
        ' Fills seq_id 1 to 100010 in one server-side block.
        Query(strFolder, "execute block as declare i integer = 1; begin while (i <= 100010) do begin " &
              "insert into logging (seq_id, logging_level) values (:i, 2); i = i + 1; end end")

        ApiLog.GetInstance(strFolder)

        ' GetInstance trims at start-up: keeping the newest 100001 of 100010 rows removes seq_id 1
        ' to 9, which leaves 10 as the lowest.
        Assert.Equal(100001, CInt(Query(strFolder, "select count(*) from logging")))
        Assert.Equal(10, CInt(Query(strFolder, "select min(seq_id) from logging")))
    End Sub

    <Fact>
    Public Sub LogGoesOnAfterATrimThatFails()
        Dim strFolder As String = CreateLogDatabase()
        Dim objLog As ApiLog = ApiLog.GetInstance(strFolder)
        ' Restarting the generator puts new rows far above the hand-inserted row 1, which is the
        ' old row the trim will try to delete.
        Query(strFolder, "alter table logging alter seq_id restart with 200000")
        Query(strFolder, "insert into logging (seq_id, logging_level) values (1, 2)")

        ' Another connection holds an old row, so the trim after the 1001st row fails.
        Using objConnection As New FbConnection(ApiLogDatabase.ConnectionString(strFolder))
            objConnection.Open()
            ' The transaction is never committed, so disposing it rolls back the update and
            ' releases row 1.
            Using objTransaction As FbTransaction = objConnection.BeginTransaction()
                Using objCommand As New FbCommand("update logging set logging_level = 1 where seq_id = 1", objConnection, objTransaction)
                    objCommand.ExecuteNonQuery()
                End Using
                For intRow As Integer = 1 To 1001
                    objLog.log("TestApp", "Method", "CApiLogTest", "(io)", "message", ApiLog.loggingRequestType.logSet)
                Next
            End Using
        End Using

        ' Once the lock is gone, logging must still store rows: exactly one row here.
        objLog.log("TestApp", "After", "CApiLogTest", "(io)", "message", ApiLog.loggingRequestType.logSet)
        Assert.Equal(1, CInt(Query(strFolder, "select count(*) from logging where method_name = 'After'")))
    End Sub

End Class
