''' <summary>
''' Constructing a command API class opens the API log (Firebird, as in 010's tests), checks the
''' dependency files below LORVELIO_DRIVE_ROOT and then checks out the licence, which the licence
''' client stand-in refuses. The checks are kept per process, so the cases run in order in one test.
''' </summary>
Public Class CBaseConstructionTests

    Private Const Refusal As String = "E01080010002 Failed to check out feature 'Lorvelio.CLCMDAPI.All' version '0.0' - No such feature exists or no licence server answers (-5)"

    <Fact>
    Public Sub ConstructionChecksTheDependencyFilesAndEndsAtTheLicenceRefusal()
        Dim strRoot As String = Path.Combine(Path.GetTempPath(), "lorvelio-drives-" & Guid.NewGuid().ToString("N"))
        Dim strLogFolder As String = Path.Combine(strRoot, "D/Program Files/Lorvelio/LoggingService/")
        Dim strCommandApi As String = Path.Combine(strRoot, "C/OSP-P/VOLANTE/CRAD/LCMDAPI.EXE")
        Dim strSoftswitch As String = Path.Combine(strRoot, "C/OSP-P/VOLANTE/Softswitch.EXE")
        Directory.CreateDirectory(strLogFolder)
        Directory.CreateDirectory(Path.GetDirectoryName(strCommandApi))
        Dim strConnection As String = ApiLogDatabase.Create(strLogFolder)
        Environment.SetEnvironmentVariable("LORVELIO_DRIVE_ROOT", strRoot)

        ' No LCMDAPI.EXE: function 101 of CMachine (class 011) in library 0101.
        Dim ex As ApplicationException = Assert.Throws(Of ApplicationException)(Function() New CMachine("Tests"))
        Assert.Equal("E01010110101 Failed to  - File not found", ex.Message)

        ' Softswitch.EXE older than 1.0.1.2: the test assembly is 0.0.0.0, mscorlib is 4.x.
        File.Copy(GetType(Object).Assembly.Location, strCommandApi)
        File.Copy(GetType(CBaseConstructionTests).Assembly.Location, strSoftswitch)
        ex = Assert.Throws(Of ApplicationException)(Function() New CProgram())
        Assert.Equal(String.Format("Lorvelio.CLCMDAPI.dll requires {0} must have version 1.0.1.2 or above", strSoftswitch), ex.Message)

        File.Copy(GetType(Object).Assembly.Location, strSoftswitch, True)
        ex = Assert.Throws(Of ApplicationException)(Function() New CMachine("Tests"))
        Assert.Equal(Refusal, ex.Message)

        ' Each failure is logged as an exception (level 1) in the API log.
        Using objConnection As New FbConnection(strConnection)
            objConnection.Open()
            Using objCommand As New FbCommand("select list(error_msg, '|') from (select error_msg from logging where logging_level = 1 order by seq_id)", objConnection)
                Dim arMessages As String() = objCommand.ExecuteScalar().ToString().Split("|"c)
                Assert.Equal(3, arMessages.Length)
                Assert.StartsWith("System.ApplicationException: " & Refusal, arMessages(2))
            End Using
            ' Each entry names its class, also for CProgram, built without a logging name.
            Using objCommand As New FbCommand("select list(class_name, '|') from (select class_name from logging where logging_level = 1 order by seq_id)", objConnection)
                Assert.Equal("CMachine|CProgram|CMachine", objCommand.ExecuteScalar().ToString())
            End Using
        End Using
    End Sub

End Class
