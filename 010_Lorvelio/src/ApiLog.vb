Imports FirebirdSql.Data.FirebirdClient
Imports macman
''' <summary>
''' ApiLog log database access class - All public methods are multi-thread safe
''' this class locks a SHARED object.
''' </summary>
''' <remarks></remarks>
Public Class ApiLog  'singleton class

    Private Shared m_LockObject As Object
    Private Shared ReadOnly m_InstanceLock As New Object

    Private monitor As RegistryUtils.RegistryMonitor

    Public Shared myInstance As ApiLog

    Private connection As FbConnection
    Private command As FbCommand
    Private delCommand As FbCommand
    Private myReader As FbDataReader
    Private myTrans As FbTransaction
    Public Shared flag As Boolean
    Private Shared dbPath As String

    ''' <summary>
    ''' The enum logLevel determine how the "higher" informational logging level
    ''' whether to log exception , get calls , and set calls. 
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum loggingRequestType
        logException = 1
        logSet = 2
        logGet = 3
        logNoMatterWhat = 4
        loggingRequestException = logException
        loggingRequestEnter = logSet
        loggingRequestExit = logSet
        Standard = logSet
        Request = logSet
        RequstOther = logSet
        write = logSet
        method = logSet
        misc = logSet
        Variables = logSet
        outHandler = logSet
        exit_Renamed = logSet
        Void_Methods = logSet
        FILE_ONLY = logSet
        LOG_METHOD_BEGIN = logSet
        LOG_METHOD_END = logSet
    End Enum

    Private Shared myCurrentLogLevel As Int16
    
    '''<summary>
    ''' Only Single thread to access myCurrentLogLevel for reading and write
    '''  The currentLogLevel property allows us to set the logging level
    ''' during runnint. 
    '''</summary>
    Public Property currentLogLevel() As Int16
        Get
            Return myCurrentLogLevel
        End Get
        Set(ByVal value As Int16) 'Back to One-Thread Access
            myCurrentLogLevel = value 'Back to One-Thread Access
            RaiseEvent logLevelChanged()
        End Set
    End Property
    
    ''' <summary>
    ''' log (multi-thread Safe)
    ''' </summary>
    ''' <remarks>This method is broken if GC occurs in shared connection 
    ''' and sadly if pooling is turned off, the transaction cannot be shared
    ''' instead, we create connection scoped to this.log method to solve all issues
    '''</remarks>
    '''<param name="application_name"></param>
    ''' <param name="method_name"> </param>
    ''' <param name="class_name"></param>
    ''' <param name="IOparameters"></param>
    ''' <param name="errorMsg"></param>
    ''' <param name="reqType"> Examples of IOParameters could be: a file name,
    ''' Parameters List </param>
    ''' <returns></returns>
    Public Function log(ByVal application_name As String, _
                        ByVal method_name As String, ByVal class_name As String, _
                        ByVal IOparameters As String, ByVal errorMsg As String, ByVal reqType As loggingRequestType) As Boolean

        SyncLock m_LockObject
            'check to see if certain level need to do work
            If reqType > currentLogLevel Then
                ' Anything above the current level is skipped but still reports success. At the
                ' default level 2, exceptions and sets are written, while gets (3) and
                ' logNoMatterWhat (4) are dropped.
                Return True   'exit
            End If


            Try
                checkConnection()
                ' If Prepare throws, the insert is rebuilt against whatever connection
                ' checkConnection left in place.
                Try
                    command.Prepare()
                Catch ex As Exception
                    createCommand()
                End Try
                command.Parameters("@dateLogged").Value = Now()


                ' Null arguments are replaced by fixed placeholder text, so Trim never runs on
                ' Nothing.
                If application_name Is Nothing Then application_name = "Unknown-application_name"
                If class_name Is Nothing Then class_name = "Unknown-class_name"
                If method_name Is Nothing Then method_name = "Unknown-method_name"
                If IOparameters Is Nothing Then IOparameters = "Unknown-IOparameters"
                If errorMsg Is Nothing Then errorMsg = "Unknown-errorMsg"

                ' backfill or truncate at most 255
                command.Parameters("@appnName").Value = application_name.PadRight(255).Substring(0, 254).Trim()
                ' The limits are 39 for the class name, 99 for the method name, and 1995 for io
                ' params and the error message.
                command.Parameters("@className").Value = class_name.PadRight(40).Substring(0, 39).Trim()
                command.Parameters("@methodName").Value = method_name.PadRight(100).Substring(0, 99).Trim()
                command.Parameters("@io_params").Value = IOparameters.PadRight(2000).Substring(0, 1995).Trim() 'field is 2000 long
                command.Parameters("@loggingLevel").Value = reqType
                command.Parameters("@errorMsg").Value = errorMsg.PadRight(2000).Substring(0, 1995).Trim()
                command.ExecuteNonQuery()


                'Limit check logging recoards count: Insert couter based for count and delete when 100,000 are logged
                CheckLoggingRecords()

            Catch ex As Exception
                command.Dispose()
                Throw New ApplicationException(String.Format("ApiLog1.3-log: Error Message = {0}, Stack Trace = {1}, Calling Assembly = {2}, Entry Assembly = {3}" _
                                               , ex.ToString, ex.StackTrace, Reflection.Assembly.GetCallingAssembly().FullName, _
                                                                               Reflection.Assembly.GetEntryAssembly().FullName))

            End Try

            'release DB lock
            Return True
        End SyncLock
    End Function


    Private Sub createCommand()
        'field
        Dim fieldList As String
        fieldList = "insert into logging(date_logged, appn_name, class_name, " & _
                    "method_name, ioparams, logging_level, error_msg) " & _
                    "values (@dateLogged,@appnName,@className,@methodName,@io_params,@loggingLevel,@errorMsg)"

        command = New FbCommand(fieldList, connection)
        command.Parameters.Add("@dateLogged", FbDbType.Date)
        command.Parameters.Add("@appnName", FbDbType.VarChar)
        command.Parameters.Add("@className", FbDbType.VarChar)
        command.Parameters.Add("@methodName", FbDbType.VarChar)
        command.Parameters.Add("@io_params", FbDbType.VarChar)
        command.Parameters.Add("@loggingLevel", FbDbType.Integer)
        command.Parameters.Add("@errorMsg", FbDbType.VarChar)
        command.Prepare()
    End Sub

    ''' <summary>
    ''' The column list names eight columns but the values list has seven. No code shown here calls
    ''' this method.
    ''' </summary>
    Private Sub createCommand2()
        'field
        Dim fieldList As String
        fieldList = "insert into logging(seq_id, date_logged, appn_name, class_name, method_name, ioparams, logging_level, error_msg) " & _
                    "values (@dateLogged,@appnName,@className,@methodName,@io_params,@loggingLevel,@errorMsg)"
        command = New FbCommand(fieldList, connection)
        command.Parameters.Add("@dateLogged", FbDbType.Date)
        command.Parameters.Add("@appnName", FbDbType.VarChar)
        command.Parameters.Add("@className", FbDbType.VarChar)
        command.Parameters.Add("@methodName", FbDbType.VarChar)
        command.Parameters.Add("@io_params", FbDbType.VarChar)
        command.Parameters.Add("@loggingLevel", FbDbType.Integer)
        command.Parameters.Add("@errorMsg", FbDbType.VarChar)
        command.Prepare()
    End Sub

    Private Sub New()
        Try
            m_LockObject = New Object
            ' Every new instance starts at logSet (2), whatever level was in effect before.
            myCurrentLogLevel = loggingRequestType.logSet
            '4 = logNoMatterWhat, 3 = logGet, 2 = logSet, 1 = ;logException
            initConnection()
            'delete all records more than 100,000 in one bulk.
            Dim trans As FbTransaction = connection.BeginTransaction()
            Try
                ' This keeps roughly the newest 100,000 rows by seq_id. If max is 250000, rows below
                ' 150000 go. On an empty table the subquery is NULL, so nothing is deleted.
                command = New FbCommand("delete from logging where seq_id < (select max(seq_id)-100000 from logging)", connection, trans)
                command.ExecuteNonQuery()
                trans.Commit()
            Catch
                Try
                    trans.Rollback()
                Finally
                    connection.Close()
                End Try
                Throw
            End Try

            FbConnection.ClearAllPools()
            command.Dispose() 'don't need this command any more
            createCommand()
            setupRegistryMonitor()
            'setup registry monitoring for logging level changes
        Catch ex As ApplicationException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(String.Format("ApiLog1.4-New: Error Message = {0}, Stack Trace = {1}, Calling Assembly = {2}, Entry Assembly = {3}" _
                                           , ex.ToString, ex.StackTrace, Reflection.Assembly.GetCallingAssembly().FullName, _
                                                Reflection.Assembly.GetEntryAssembly().FullName))
        End Try
    End Sub

    Private Sub setupRegistryMonitor()
        Dim reg As New macman.registryEngine
        ' The registry value is written before the monitor starts. Each start therefore also
        ' resets the shared level setting to 2 for every other reader of this key.
        reg.WriteValue(reg.HKeyLocalMachine, "SOFTWARE\VELNENEX\LoggingService", "logging_level", CStr(loggingRequestType.logSet))
        monitor = New RegistryUtils.RegistryMonitor("HKEY_LOCAL_MACHINE\SOFTWARE\VELNENEX\LoggingService")
        AddHandler monitor.RegChanged, AddressOf OnRegChanged
        monitor.Start()
    End Sub

    Private Sub OnRegChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim reg As New macman.registryEngine
        Dim levelString As String
        reg.ReadValue(reg.HKeyLocalMachine, "SOFTWARE\VELNENEX\LoggingService", "logging_level", levelString)
        ' The registry string must be numeric and fit in Int16. Otherwise CInt or the Int16
        ' property throws. Setting the property raises logLevelChanged.
        currentLogLevel = CInt(levelString)
    End Sub

    Private Sub initConnection()
        Dim objFirebirdCsb As New FbConnectionStringBuilder
        Dim dbFilePath As String
        Try
            objFirebirdCsb = New FbConnectionStringBuilder
            objFirebirdCsb.DataSource = "localhost"
            ' The server's user and password come from the Firebird client settings ISC_USER and ISC_PASSWORD.
            objFirebirdCsb.UserID = Environment.GetEnvironmentVariable("ISC_USER") & ""
            objFirebirdCsb.Password = Environment.GetEnvironmentVariable("ISC_PASSWORD") & ""

            ' Without a path, the database is looked up next to this assembly. The folder is kept
            ' with its trailing backslash.
            If dbPath Is Nothing Then
                dbFilePath = System.Reflection.Assembly.GetExecutingAssembly.Location
                dbFilePath = dbFilePath.Substring(0, dbFilePath.LastIndexOf("\") + 1)
            Else
                dbFilePath = dbPath
            End If

            ' The file name is appended directly, so a given path must end with a separator. For
            ' example, "C:\data\" gives "C:\data\log.fdb".
            dbFilePath = dbFilePath + "log.fdb"
            ' A missing file is reported rather than created.
            If Not System.IO.File.Exists(dbFilePath) Then
                Throw New ApplicationException(String.Format("ApiLog1.3-initConnection: Failed to locate database file at {0}" & vbCrLf, dbFilePath))
            End If

            objFirebirdCsb.Database = dbFilePath
            objFirebirdCsb.Pooling = False

            connection = New FbConnection(objFirebirdCsb.ToString())
            connection.Open()

        Catch ex As ApplicationException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(String.Format("ApiLog1.3-InitConnection: Error Message = {0}, Stack Trace = {1}, Calling Assembly = {2}, Entry Assembly = {3}" _
                                           , ex.ToString, ex.StackTrace, Reflection.Assembly.GetCallingAssembly().FullName, _
                                            Reflection.Assembly.GetEntryAssembly().FullName))
        End Try

    End Sub

    Private Sub checkConnection()
        If Not connection Is Nothing Then

            ' Closed, Broken or missing connections are reopened. Other states are used as they
            ' are.
            If connection.State = ConnectionState.Closed Or _
               connection.State = ConnectionState.Broken Then
                Call initConnection()
            End If
        Else
            Call initConnection()
        End If
    End Sub
    'once myInstance is called by one of the dlls that does the LOg  
    'that process (the first one logging) becomes the db owner
    Public Shared Function GetInstance(ByVal pathToDB As String) As ApiLog
        ' Only the first call creates the instance. Later calls ignore pathToDB and return the
        ' existing object.
        SyncLock m_InstanceLock
            If flag = False Then 'new flag
                dbPath = pathToDB
                myInstance = New ApiLog
                flag = True
                Return myInstance
            Else
                Return myInstance
            End If
        End SyncLock
    End Function

    
    Public Shared Function GetInstance() As ApiLog
        ' Without a path, the database is taken from the assembly folder, unless an earlier call
        ' already set dbPath.
        SyncLock m_InstanceLock
            If flag = False Then ' new flag
                myInstance = New ApiLog
                flag = True
                Return myInstance
            Else
                Return myInstance
            End If
        End SyncLock
    End Function

    Public Shared Event logLevelChanged()

    Private m_intLoggingRecords As Integer
    Private MAX_LOGGING_RECORDS_ As Integer = 100000 ''Limit check logging recoards count: Insert couter based for count and delete when 100,000 are logged
    Private MAX_LOGGING_RECORDS_PER_PROCESS As Integer = 1000
    Private Sub CheckLoggingRecords()
        Try
            ' The counter belongs to this instance, so each process counts its own inserts. It
            ' trims on the 1001st insert after the last trim, then starts again from 0.
            m_intLoggingRecords = m_intLoggingRecords + 1
            If m_intLoggingRecords > MAX_LOGGING_RECORDS_PER_PROCESS Then
                Dim trans As FbTransaction = connection.BeginTransaction
                ' The 100,000 limit is written into the SQL text here. MAX_LOGGING_RECORDS_ is not
                ' read.
                Try
                    delCommand = New FbCommand("delete from logging where seq_id < (select max(seq_id)-100000 from logging)", connection, trans)
                    delCommand.ExecuteNonQuery()
                    trans.Commit()
                Catch
                    trans.Rollback()
                    Throw
                End Try
                delCommand.Dispose()
                m_intLoggingRecords = 0 ' ..Reset for next round of counting 
            End If
        Catch ex As Exception
        End Try
    End Sub


End Class
