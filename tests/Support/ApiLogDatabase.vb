' Test helper: 010's API log database on the Firebird server that .ci/run starts.
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient

Public Module ApiLogDatabase
    ''' <summary>
    ''' The connection string of &lt;folder&gt;log.fdb as SYSDBA (password from /etc/firebird/3.0/SYSDBA.password),
    ''' whose user and password ISC_USER and ISC_PASSWORD are set to, as ApiLog reads them.
    ''' </summary>
    Public Function ConnectionString(ByVal strFolder As String) As String
        Dim strPassword As String = ""
        For Each strLine As String In File.ReadAllLines("/etc/firebird/3.0/SYSDBA.password")
            If strLine.StartsWith("ISC_PASSWORD=") Then strPassword = strLine.Substring(13).Trim(""""c)
        Next
        Environment.SetEnvironmentVariable("ISC_USER", "SYSDBA")
        Environment.SetEnvironmentVariable("ISC_PASSWORD", strPassword)
        Return String.Format("DataSource=localhost;Database={0}log.fdb;User=SYSDBA;Password={1};Pooling=false", strFolder, strPassword)
    End Function

    ''' <summary>Creates &lt;folder&gt;log.fdb from logging.sql; returns its connection string.</summary>
    Public Function Create(ByVal strFolder As String) As String
        Dim strConnection As String = ConnectionString(strFolder)
        FbConnection.CreateDatabase(strConnection)
        Using objConnection As New FbConnection(strConnection)
            objConnection.Open()
            Using objCommand As New FbCommand(File.ReadAllText("logging.sql"), objConnection)
                objCommand.ExecuteNonQuery()
            End Using
        End Using
        Return strConnection
    End Function
End Module
