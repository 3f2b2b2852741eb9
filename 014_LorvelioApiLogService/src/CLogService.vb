' Runs a single-instance WCF logging service that takes log entries from concurrent callers,
' buffers them in an in-memory queue, and writes them to a SQLite database from one background
' writer thread. Log enqueues under m_LockObject, and ThreadLog drains the queue one record or one
' batch at a time. CreateCommandParameters and AddCommandParametersValues fill a prepared INSERT
' for each write. DeleteMaxRecords caps the table size at startup and periodically afterwards.
' GetLogs builds a filtered SELECT through BuiltQuery and maps each returned row back into a
' CLogRecord.
Imports System.ServiceModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Text
Imports System.Data.SQLite
Imports Lorvelio.Api.LogService.Data

''' <summary>
''' Single instance with multiple concurrency means one object serves every client call at once, so
''' all caller threads and the writer thread share the queue; this is why every enqueue and dequeue
''' takes m_LockObject.
''' </summary>
<ServiceBehavior(ConcurrencyMode:=ConcurrencyMode.Multiple, _
                 InstanceContextMode:=InstanceContextMode.Single, _
                 MaxItemsInObjectGraph:=Integer.MaxValue)> _
Public Class CLogService
    Implements ILog

    Private m_strDatabasePath As String
    ''' <summary>
    ''' Shared flag that keeps ThreadLog looping; CreateLoggingThread sets it True, and the writer's
    ''' exception handler starts a replacement only while it is still True.
    ''' </summary>
    Private Shared m_blnLogging As Boolean
    ''' <summary>
    ''' Rows written since the last trim; once it exceeds CHECK_LOGGING_RECORDS_PER_PROCESS the
    ''' writer calls DeleteMaxRecords and resets it to 1.
    ''' </summary>
    Private m_intLoggingRecords As Integer
    ''' <summary>
    ''' How many of the newest seq_id values DeleteMaxRecords keeps; the constructor copies it into
    ''' m_intMaxLoggingRecords.
    ''' </summary>
    Private MAX_LOGGING_RECORDS As Integer = 100000
    Private CHECK_LOGGING_RECORDS_PER_PROCESS As Integer = 1000
    Private m_strDataSource As String
    Private m_objSqlCommand As System.Data.SQLite.SQLiteCommand
    Private m_strTable As String = "Logging"

    ''' <summary>
    ''' Reused by the writer to stage one record's values under keys equal to the SQL parameter
    ''' names, so its keys must match the names added in CreateCommandParameters.
    ''' </summary>
    Private m_dictParameters As New Dictionary(Of String, Object)
    Private m_strParameterDateLogged As String = "pDateLogged"
    Private m_strParameterAppName As String = "pAppName"
    Private m_strParameterClassName As String = "pClassName"
    Private m_strParameterMethodName As String = "pMethodName"
    Private m_strParameterIOParameters As String = "pIOParameters"
    Private m_strParameterLoggingLevel As String = "pLoggingLevel"
    Private m_strParameterMessage As String = "pMessage"
    Private m_intMaxLoggingRecords As Integer

    Public WithEvents m_queLogRecords As Queue(Of CLogRecord)
    ''' <summary>
    ''' Idle sleep in milliseconds between writer passes; after a batch the writer drops to 100 ms.
    ''' </summary>
    Private m_intSleepTime As Integer = 1000

    Private Shared m_strGUID As String = ""
    Private Shared m_LockObject As New Object
    ''' <summary>
    ''' Base batch size: the writer batches only when more than this many records wait, and a batch
    ''' writes this many, or ten times this many (capped at 1000) when the previous pass was also a
    ''' batch.
    ''' </summary>
    Private m_intMaxLogRecordPerConnection As Integer = 10

    ''' <summary>
    ''' Order matters here: InitConnection sets m_strDataSource, which DeleteMaxRecords and the
    ''' writer thread need, and CreateParameters must seed the dictionary before the writer starts.
    ''' A missing database file throws out of the constructor, so no service instance is created.
    ''' </summary>
    Public Sub New()
        m_strGUID = System.Guid.NewGuid().ToString()

        CEventLog.LogInfoMessage("CLogService is created.", EventLogEntryType.Information, CEventLog.LoggingTypeEnum.Info)

        ' Initialize buffer
        m_LockObject = New Object()
        ' The argument is only an initial capacity, and the queue still grows past it.
        m_queLogRecords = New Queue(Of CLogRecord)(1000000)
        m_intMaxLoggingRecords = MAX_LOGGING_RECORDS
        m_strDatabasePath = My.Settings.DatabasePath

        ' Initialize connection to database
        Call InitConnection()

        ' Create parameters for inserting
        Call CreateParameters()

        ' Delete number of max records 
        Call DeleteMaxRecords()

        ' Start processing queue
        Call CreateLoggingThread()

    End Sub

    ''' <summary>
    ''' Stamps the record with local time at call time, not write time. The nested SyncLock in
    ''' AddLog on the same object does not block, because Monitor locks are reentrant for the thread
    ''' that owns them.
    ''' </summary>
    Public Sub Log(ByVal strApplicationName As String, _
                   ByVal strClassName As String, _
                   ByVal strMethodName As String, _
                   ByVal strIOparameters As String, _
                   ByVal strMessage As String, _
                   ByVal intLoggingLevel As Integer) Implements ILog.Log
        SyncLock m_LockObject
            Dim objLogRecord As New CLogRecord
            objLogRecord.DateLogged = Now
            objLogRecord.AppName = strApplicationName
            objLogRecord.ClassName = strClassName
            objLogRecord.MethodName = strMethodName
            objLogRecord.IOParameters = strIOparameters
            objLogRecord.LoggingLevel = intLoggingLevel
            objLogRecord.Message = strMessage
            AddLog(objLogRecord)
        End SyncLock
    End Sub

    Private Sub InitConnection()
        Dim strDatabasePath As String
        Dim strDatabasePathFile As String
        Try
            CEventLog.LogInfoMessage("InitConnection is called", EventLogEntryType.Information, CEventLog.LoggingTypeEnum.Info)

            ' With no configured path, falls back to the running assembly's directory, trailing
            ' backslash included, e.g. C:\svc\Api.dll gives C:\svc\.
            If m_strDatabasePath Is Nothing Then
                strDatabasePath = Assembly.GetExecutingAssembly.Location
                strDatabasePath = strDatabasePath.Substring(0, strDatabasePath.LastIndexOf("\") + 1)
            Else
                strDatabasePath = m_strDatabasePath
            End If
            strDatabasePathFile = strDatabasePath + "\ApiLog2"

            CEventLog.LogInfoMessage("Database path: " & strDatabasePathFile, EventLogEntryType.Information, CEventLog.LoggingTypeEnum.Info)

            ' The connection string is built only when the file exists, so a missing database
            ' fails here rather than at the first open.
            If File.Exists(strDatabasePathFile) = False Then
                CEventLog.LogInfoMessage("File not exist at : " & strDatabasePathFile, EventLogEntryType.Error, CEventLog.LoggingTypeEnum.Info)
                Throw New System.ApplicationException(String.Format("InitConnection: Failed to locate database file at {0}" & ControlChars.CrLf, strDatabasePathFile))
            End If

            m_strDataSource = "datasource=" + strDatabasePathFile
            CEventLog.LogInfoMessage("datasource=" & strDatabasePathFile, EventLogEntryType.Information, CEventLog.LoggingTypeEnum.Info)

            CEventLog.LogInfoMessage("InitConnection OK", EventLogEntryType.Information, CEventLog.LoggingTypeEnum.Info)
        Catch ex As System.ApplicationException
            CEventLog.LogInfoMessage("Error in InitConnection: " & ex.Message, EventLogEntryType.Error, CEventLog.LoggingTypeEnum.Info)
            Throw New System.ApplicationException(String.Format("InitConnection: Error Message = {0}, Stack Trace = {1}, Calling Assembly = {2}, Entry Assembly = {3}", _
                                                                ex.ToString, ex.StackTrace, Assembly.GetCallingAssembly.FullName, Assembly.GetEntryAssembly.FullName))
        Catch ex As Exception
            CEventLog.LogInfoMessage("Error in InitConnection: " & ex.Message, EventLogEntryType.Error, CEventLog.LoggingTypeEnum.Info)
            Throw
        End Try
    End Sub

    Private Sub AddLog(ByVal objLogRecord As CLogRecord)
        SyncLock m_LockObject
            m_queLogRecords.Enqueue(objLogRecord)
        End SyncLock
    End Sub

    Private Sub CreateLoggingThread()
        Dim objThread As Thread

        CEventLog.LogInfoMessage("CreateLoggingThread is called", EventLogEntryType.Information, CEventLog.LoggingTypeEnum.Info)

        ' Each call starts a fresh thread; the writer's exception handler also calls this, and the
        ' failing writer ends right after starting its replacement.
        objThread = New Thread(AddressOf ThreadLog)
        m_blnLogging = True
        objThread.Start()

        CEventLog.LogInfoMessage("CreateLoggingThread OK", EventLogEntryType.Information, CEventLog.LoggingTypeEnum.Info)
    End Sub

    ''' <summary>
    ''' The writer loop is the only consumer of the queue. It runs until m_blnLogging is False;
    ''' after an exception a new writer thread takes over.
    ''' </summary>
    Private Sub ThreadLog()
        Dim objLogRecord As CLogRecord
        Dim intIndex As Integer = 0
        Dim intNumberRecordsOnThread As Integer = 0
        Dim intNumberRecordsPerOpenConnection As Integer = 0
        Dim intSleepTime As Integer = 0
        Dim intNumberRecordsOnConnection As Integer = 0
        Dim blnIsLoadBig As Boolean = False

        intSleepTime = m_intSleepTime
        Try
            intNumberRecordsOnConnection = m_intMaxLogRecordPerConnection

            ' Each pass writes at most one batch and then sleeps. Because only this loop dequeues,
            ' at least as many records as Count showed are still queued when the Dequeue calls
            ' below run.
            While m_blnLogging
                If m_queLogRecords.Count > 0 Then
                    ' Process records in queue
                    If m_queLogRecords.Count > intNumberRecordsOnConnection Then
                        ' Example with the base of 10: the first pass with 500 queued writes 10
                        ' and sets blnIsLoadBig; the next pass, still over 100 queued, writes 100.
                        ' The size is reset to 10 after every batch, so it grows by a single step.
                        If blnIsLoadBig AndAlso m_queLogRecords.Count > (intNumberRecordsOnConnection * 10) Then
                            intNumberRecordsOnConnection = intNumberRecordsOnConnection * 10
                            If intNumberRecordsOnConnection > 1000 Then
                                intNumberRecordsOnConnection = 1000
                            End If
                        End If
                        ' All inserts in a batch share one transaction. If an insert throws,
                        ' Commit is never reached, disposing the transaction rolls the batch
                        ' back, and the outer Catch starts a new writer thread.
                        Using objSQLiteConnection As New System.Data.SQLite.SQLiteConnection(m_strDataSource)
                            objSQLiteConnection.Open()
                            Using transaction As SQLiteTransaction = objSQLiteConnection.BeginTransaction()
                                Using dbCmd As System.Data.SQLite.SQLiteCommand = objSQLiteConnection.CreateCommand()
                                    Call CreateCommandParameters(dbCmd)
                                    For intIndex = 1 To intNumberRecordsOnConnection
                                        SyncLock m_LockObject
                                            objLogRecord = m_queLogRecords.Dequeue()
                                        End SyncLock
                                        AddCommandParametersValues(dbCmd, objLogRecord)
                                        dbCmd.ExecuteNonQuery()
                                        m_intLoggingRecords = m_intLoggingRecords + 1
                                        objLogRecord = Nothing
                                    Next
                                End Using
                                transaction.Commit()
                            End Using
                        End Using
                        ' After a batch, shorten the sleep to 100 ms and reset the batch size, so
                        ' the next pass sizes itself from the remaining backlog.
                        intSleepTime = 100
                        intNumberRecordsOnConnection = m_intMaxLogRecordPerConnection
                        blnIsLoadBig = True
                    Else
                        ' A backlog of 1 to 10 records (with the base of 10) writes exactly one
                        ' record in its own transaction and goes back to the 1000 ms idle sleep,
                        ' so a small backlog drains at about one record per second.
                        blnIsLoadBig = False
                        Using objSQLiteConnection As New System.Data.SQLite.SQLiteConnection(m_strDataSource)
                            objSQLiteConnection.Open()
                            Using transaction As SQLiteTransaction = objSQLiteConnection.BeginTransaction()
                                Using dbCmd As System.Data.SQLite.SQLiteCommand = objSQLiteConnection.CreateCommand()
                                    Call CreateCommandParameters(dbCmd)
                                    SyncLock m_LockObject
                                        objLogRecord = m_queLogRecords.Dequeue()
                                    End SyncLock
                                    AddCommandParametersValues(dbCmd, objLogRecord)
                                    dbCmd.ExecuteNonQuery()
                                    objLogRecord = Nothing
                                End Using
                                transaction.Commit()
                            End Using
                        End Using
                        m_intLoggingRecords = m_intLoggingRecords + 1
                        intSleepTime = m_intSleepTime
                    End If
                    ' Check number record
                    If m_intLoggingRecords > CHECK_LOGGING_RECORDS_PER_PROCESS Then
                        Call DeleteMaxRecords()
                        m_intLoggingRecords = 1
                    End If
                End If

                ' Sleep
                Thread.Sleep(intSleepTime)
            End While
            CEventLog.LogInfoMessage("ThreadLog is stopped.", EventLogEntryType.Information, CEventLog.LoggingTypeEnum.Info)
        Catch ex As Exception
            CEventLog.LogInfoMessage("ThreadLog is abnormal: " & ex.Message & ControlChars.NewLine & _
                                     ex.ToString, EventLogEntryType.Information, CEventLog.LoggingTypeEnum.Info)
            ' Waits one idle period before restarting, so a failure that persists is retried about
            ' once per second instead of in a tight loop.
            Thread.Sleep(m_intSleepTime)
            If m_blnLogging Then
                Call CreateLoggingThread()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Binds the INSERT text and the seven named parameters to a command that belongs to one
    ''' connection; it runs once per connection, after which only parameter values change per row.
    ''' The table name is formatted into the text, while the values never are.
    ''' </summary>
    Private Sub CreateCommandParameters(ByRef objCommand As System.Data.SQLite.SQLiteCommand)
        Dim objSQLiteParameters As SQLiteParameterCollection

        objSQLiteParameters = objCommand.Parameters
        objCommand.CommandText = String.Format("INSERT INTO {0} (date_logged, appn_name, class_name, method_name, ioparams, logging_level, message) " & _
                                               "VALUES (@pDateLogged, @pAppName, @pClassName, @pMethodName, @pIOParameters, @pLoggingLevel, @pMessage)", _
                                               m_strTable)

        ' These names must equal the keys of m_dictParameters, because AddCommandParametersValues
        ' looks parameters up by those keys.
        objSQLiteParameters.Add(New System.Data.SQLite.SQLiteParameter("pDateLogged", System.Data.DbType.Date))
        objSQLiteParameters.Add(New System.Data.SQLite.SQLiteParameter("pAppName", System.Data.DbType.String))
        objSQLiteParameters.Add(New System.Data.SQLite.SQLiteParameter("pClassName", System.Data.DbType.String))
        objSQLiteParameters.Add(New System.Data.SQLite.SQLiteParameter("pMethodName", System.Data.DbType.String))
        objSQLiteParameters.Add(New System.Data.SQLite.SQLiteParameter("pIOParameters", System.Data.DbType.String))
        objSQLiteParameters.Add(New System.Data.SQLite.SQLiteParameter("pLoggingLevel", System.Data.DbType.Int32))
        objSQLiteParameters.Add(New System.Data.SQLite.SQLiteParameter("pMessage", System.Data.DbType.String))

        objCommand.Prepare()
    End Sub

    ''' <summary>
    ''' Runs only on the writer thread, so m_dictParameters is not locked; each call overwrites all
    ''' seven values before copying them, so nothing is carried over from the previous record.
    ''' </summary>
    Private Sub AddCommandParametersValues(ByRef objCommand As System.Data.SQLite.SQLiteCommand, ByRef objLogRecord As CLogRecord)
        Dim objSQLiteParameters As SQLiteParameterCollection
        objSQLiteParameters = objCommand.Parameters

        m_dictParameters(m_strParameterDateLogged) = objLogRecord.DateLogged
        m_dictParameters(m_strParameterAppName) = objLogRecord.AppName
        m_dictParameters(m_strParameterClassName) = objLogRecord.ClassName
        m_dictParameters(m_strParameterMethodName) = objLogRecord.MethodName
        m_dictParameters(m_strParameterIOParameters) = objLogRecord.IOParameters
        m_dictParameters(m_strParameterLoggingLevel) = objLogRecord.LoggingLevel
        m_dictParameters(m_strParameterMessage) = objLogRecord.Message

        For Each objItem As KeyValuePair(Of String, Object) In m_dictParameters
            objSQLiteParameters.Item(objItem.Key).Value = objItem.Value
        Next
    End Sub

    Private Sub CreateParameters()
        CEventLog.LogInfoMessage("CreateParameters is called", EventLogEntryType.Information, CEventLog.LoggingTypeEnum.Info)

        ' Placeholder values; AddCommandParametersValues overwrites every key before any value
        ' reaches a command.
        m_dictParameters.Add("pDateLogged", "")
        m_dictParameters.Add("pAppName", "")
        m_dictParameters.Add("pClassName", "")
        m_dictParameters.Add("pMethodName", "")
        m_dictParameters.Add("pIOParameters", "")
        m_dictParameters.Add("pLoggingLevel", "")
        m_dictParameters.Add("pMessage", "")

        CEventLog.LogInfoMessage("CreateParameters OK", EventLogEntryType.Information, CEventLog.LoggingTypeEnum.Info)
    End Sub

    ''' <summary>
    ''' Keeps roughly the newest m_intMaxLoggingRecords rows by seq_id: with max(seq_id) 250000 and
    ''' the limit 100000, rows below 150000 are deleted. Gaps in seq_id therefore leave fewer rows
    ''' than the limit. On an empty table max() is NULL, the comparison is never true, and nothing
    ''' is deleted.
    ''' </summary>
    Private Sub DeleteMaxRecords()
        Using objSQLiteConnection As New System.Data.SQLite.SQLiteConnection(m_strDataSource)
            objSQLiteConnection.Open()
            Using transaction As SQLiteTransaction = objSQLiteConnection.BeginTransaction()
                Using dbCmd As System.Data.SQLite.SQLiteCommand = objSQLiteConnection.CreateCommand()
                    dbCmd.CommandText = String.Format("delete from Logging where seq_id < (select max(seq_id)-{0} from {1})", m_intMaxLoggingRecords, m_strTable)
                    dbCmd.ExecuteNonQuery()
                End Using
                transaction.Commit()
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Builds the SELECT as text rather than with parameters. Every string argument must be
    ''' non-Nothing because each is trimmed, and an empty or blank filter is left out. Dates are
    ''' compared as 'yyyy-MM-dd HH:mm:ss' text, inclusive at both ends to the second.
    ''' </summary>
    Private Function BuiltQuery(ByVal dtStartDate As DateTime, _
                                ByVal dtEndDate As DateTime, _
                                ByVal strApplicationName As String, _
                                ByVal strClassName As String, _
                                ByVal strMethodName As String, _
                                ByVal strIOparameters As String, _
                                ByVal strMessage As String, _
                                ByVal intLoggingLevel As Integer) As String
        Dim stbQuery As New StringBuilder()

        strApplicationName = strApplicationName.Trim()
        strClassName = strClassName.Trim()
        strMethodName = strMethodName.Trim()
        strIOparameters = strIOparameters.Trim()
        strMessage = strMessage.Trim()
        strApplicationName = strApplicationName.Trim()
        stbQuery.Append(String.Format("SELECT * FROM {0} WHERE DATE_LOGGED >= '{1}' AND DATE_LOGGED <= '{2}'", m_strTable, dtStartDate.ToString("yyyy-MM-dd HH:mm:ss"), dtEndDate.ToString("yyyy-MM-dd HH:mm:ss")))
        If strApplicationName.Length > 0 Then
            ' Prefix match: a quote is doubled so it stays inside the literal, e.g. app'x becomes
            ' LIKE 'app''x%'. Any % or _ in the input keeps its LIKE meaning.
            stbQuery.Append(String.Format(" AND APPN_NAME LIKE '{0}%'", strApplicationName.Replace("'", "''")))
        End If
        If strClassName.Length > 0 Then
            stbQuery.Append(String.Format(" AND CLASS_NAME LIKE '{0}%'", strClassName.Replace("'", "''")))
        End If
        If strMethodName.Length > 0 Then
            stbQuery.Append(String.Format(" AND METHOD_NAME LIKE '{0}%'", strMethodName.Replace("'", "''")))
        End If
        If strIOparameters.Length > 0 Then
            stbQuery.Append(String.Format(" AND IOPARAMS LIKE '{0}%'", strIOparameters.Replace("'", "''")))
        End If
        If strMessage.Length > 0 Then
            stbQuery.Append(String.Format(" AND MESSAGE LIKE '{0}%'", strMessage.Replace("'", "''")))
        End If
        ' The level filter is always applied and keeps rows at or below the given level, e.g. 2
        ' returns rows with levels up to 2.
        stbQuery.Append(String.Format(" AND LOGGING_LEVEL <= {0}", intLoggingLevel))

        Return stbQuery.ToString()
    End Function

    Public Function GetLogs(ByVal dtStartDate As DateTime, _
                            ByVal dtEndDate As DateTime, _
                            ByVal strApplicationName As String, _
                            ByVal strClassName As String, _
                            ByVal strMethodName As String, _
                            ByVal strIOparameters As String, _
                            ByVal strMessage As String, _
                            ByVal intLoggingLevel As Integer) As System.Collections.Generic.List(Of CLogRecord) Implements ILog.GetLogs
        ' Holds m_LockObject for the whole query, so Log callers and the writer's Dequeue wait
        ' until the result list is built.
        SyncLock m_LockObject
            Dim dtbResult As DataTable
            Dim lstLogs As New List(Of CLogRecord)
            Dim objRowItem As Object

            Using objSQLiteConnection As New System.Data.SQLite.SQLiteConnection(m_strDataSource)
                Using dbCmd As System.Data.SQLite.SQLiteCommand = New System.Data.SQLite.SQLiteCommand()
                    Dim objHelper As CSQLiteHelper

                    objSQLiteConnection.Open()
                    dbCmd.Connection = objSQLiteConnection
                    objHelper = New CSQLiteHelper(dbCmd)
                    dtbResult = objHelper.Select(BuiltQuery(dtStartDate, _
                                                            dtEndDate, _
                                                            strApplicationName, _
                                                            strClassName, _
                                                            strMethodName, _
                                                            strIOparameters, _
                                                            strMessage, _
                                                            intLoggingLevel))
                    For Each objRowItem In dtbResult.Rows
                        AddRecordToList(lstLogs, objRowItem)
                    Next
                    objSQLiteConnection.Close()
                End Using
            End Using

            Return lstLogs
        End SyncLock
    End Function

    ''' <summary>
    ''' Reads columns by position and skips column 0, so the table's columns at positions 1 to 7
    ''' must be date, app, class, method, IO parameters, level and message, in that order.
    ''' </summary>
    Private Sub AddRecordToList(ByRef lstRecords As List(Of CLogRecord), ByRef row As DataRow)
        Dim objLogRecord As New CLogRecord

        objLogRecord.DateLogged = row(1)
        objLogRecord.AppName = row(2)
        objLogRecord.ClassName = row(3)
        objLogRecord.MethodName = row(4)
        objLogRecord.IOParameters = row(5)
        objLogRecord.LoggingLevel = row(6)
        objLogRecord.Message = row(7)

        lstRecords.Add(objLogRecord)
    End Sub

End Class
