Imports Lorvelio.CMCMDAPI.CommandAPI

''' <summary>
''' A command class first checks the controller files (below LORVELIO_DRIVE_ROOT) and then checks
''' out its licence, which the licence client stand-in refuses. The file check is done once per
''' process, after it first passes, so the failing cases run before the passing one.
''' </summary>
Public Class CBaseConstructionTests

    Private Shared Sub Seed(ByVal strCommandApi As String, ByVal strSoftswitch As String)
        Dim strRoot As String = Path.Combine(Path.GetTempPath(), "lorvelio-drives-" & Guid.NewGuid().ToString("N"))
        Dim strFolder As String = Path.Combine(strRoot, "C/OSP-P/VOLANTE/CRAD")
        Directory.CreateDirectory(strFolder)
        If strCommandApi IsNot Nothing Then File.Copy(strCommandApi, Path.Combine(strFolder, "MCMDAPI.EXE"))
        If strSoftswitch IsNot Nothing Then File.Copy(strSoftswitch, Path.Combine(strRoot, "C/OSP-P/VOLANTE/Softswitch.EXE"))
        Environment.SetEnvironmentVariable("LORVELIO_DRIVE_ROOT", strRoot)
    End Sub

    <Fact>
    Public Sub ConstructingCProgramChecksTheFilesThenEndsAtTheLicenceRefusal()
        ' mscorlib's version is above 1.0.2.0; this library's own is 0.0.0.0.
        Dim strNew As String = GetType(Object).Assembly.Location
        Dim strOld As String = GetType(CProgram).Assembly.Location

        Seed(strNew, Nothing)
        Dim ex As ApplicationException = Assert.Throws(Of ApplicationException)(Function() New CProgram())
        Assert.Equal("E01030130000 Failed to  - File not found", ex.Message)

        Seed(strOld, strNew)
        ex = Assert.Throws(Of ApplicationException)(Function() New CProgram())
        Assert.StartsWith("Lorvelio.CLCMDAPI.dll requires ", ex.Message)
        Assert.EndsWith("/C/OSP-P/VOLANTE/CRAD/MCMDAPI.EXE must have version 1.0.2.0 or above", ex.Message)

        Seed(strNew, strNew)
        ex = Assert.Throws(Of ApplicationException)(Function() New CProgram())
        Assert.Equal("E01080010002 Failed to check out feature 'Lorvelio.CMCMDAPI.All' version '0.0' - No such feature exists or no licence server answers (-5)", ex.Message)
    End Sub

End Class
