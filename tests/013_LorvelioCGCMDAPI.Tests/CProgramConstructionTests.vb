Imports Lorvelio.CGCMDAPI.CommandAPI

''' <summary>
''' CProgram's constructor checks the grinder command API and Softswitch files (below
''' LORVELIO_DRIVE_ROOT), then checks out its licence, which the licence client stand-in refuses.
''' The file check is done once per process, after it first passes, so the failing cases come first.
''' </summary>
Public Class CProgramConstructionTests

    Private Shared Function Seed(ByVal strCommandApi As String, ByVal strSoftswitch As String) As String
        Dim strRoot As String = Path.Combine(Path.GetTempPath(), "lorvelio-drives-" & Guid.NewGuid().ToString("N"))
        Dim strFolder As String = Path.Combine(strRoot, "C/OSP-P/VOLANTE/CRAD")
        Directory.CreateDirectory(strFolder)
        If strCommandApi IsNot Nothing Then File.Copy(strCommandApi, Path.Combine(strFolder, "GCMDAPI.EXE"))
        If strSoftswitch IsNot Nothing Then File.Copy(strSoftswitch, Path.Combine(strRoot, "C/OSP-P/VOLANTE/Softswitch.EXE"))
        Environment.SetEnvironmentVariable("LORVELIO_DRIVE_ROOT", strRoot)
        Return strRoot
    End Function

    <Fact>
    Public Sub ConstructingCProgramChecksTheFilesThenEndsAtTheLicenceRefusal()
        ' mscorlib's file version is above 1.0.1.2; this library's own is 0.0.0.0.
        Dim strNew As String = GetType(Object).Assembly.Location
        Dim strOld As String = GetType(CProgram).Assembly.Location

        Dim strRoot As String = Seed(Nothing, strNew)
        Dim ex As ApplicationException = Assert.Throws(Of ApplicationException)(Function() New CProgram())
        Assert.Equal("Failed to  - File not found at " & Path.Combine(strRoot, "C/OSP-P/VOLANTE/CRAD/GCMDAPI.EXE"), ex.Message)

        Seed(strOld, strNew)
        ex = Assert.Throws(Of ApplicationException)(Function() New CProgram("grinder cell"))
        Assert.EndsWith("/C/OSP-P/VOLANTE/CRAD/GCMDAPI.EXE must have version 1.0.0.0 or above", ex.Message)

        Seed(strNew, strNew)
        ex = Assert.Throws(Of ApplicationException)(Function() New CProgram())
        Assert.Equal("E01080010002 Failed to check out feature 'Lorvelio.CGCMDAPI.All' version '0.0' - No such feature exists or no licence server answers (-5)", ex.Message)
    End Sub

End Class
