Imports Lorvelio.CGDATAPI.DataAPI
Imports Microsoft.Win32

''' <summary>
''' A data class checks the controller files (below LORVELIO_DRIVE_ROOT), then the control type in
''' HKCU\SOFTWARE\OAC\Thinc-API, then checks out its licence, which the licence client stand-in
''' refuses. The file check is done once per process, after it first passes, so the failing cases
''' run before the passing ones.
''' </summary>
Public Class CBaseConstructionTests

    Private Shared Function Seed(ByVal strCommandApi As String, ByVal objControlType As Object) As String
        Dim strRoot As String = Path.Combine(Path.GetTempPath(), "lorvelio-drives-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(strRoot, "C/OSP-P/VOLANTE/CRAD"))
        Directory.CreateDirectory(Path.Combine(strRoot, "C/OSP-P/SharedDll"))
        If strCommandApi IsNot Nothing Then
            File.Copy(strCommandApi, Path.Combine(strRoot, "C/OSP-P/VOLANTE/CRAD/GCMDAPI.EXE"))
            File.Copy(GetType(Object).Assembly.Location, Path.Combine(strRoot, "C/OSP-P/SharedDll/GDatapi.dll"))
            File.Copy(GetType(Object).Assembly.Location, Path.Combine(strRoot, "C/OSP-P/VOLANTE/Softswitch.EXE"))
        End If
        Environment.SetEnvironmentVariable("LORVELIO_DRIVE_ROOT", strRoot)

        Using objKey As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\OAC\Thinc-API")
            If objControlType Is Nothing Then
                objKey.DeleteValue("OSPCONTROL", False)
            Else
                objKey.SetValue("OSPCONTROL", objControlType)
            End If
        End Using
        Return strRoot
    End Function

    <Fact>
    Public Sub ConstructingCMachineChecksFilesAndControlTypeThenEndsAtTheLicenceRefusal()
        ' mscorlib's version is above 1.0.1.2; this library's own is 0.0.0.0.
        Dim strNew As String = GetType(Object).Assembly.Location
        Dim strOld As String = GetType(CMachine).Assembly.Location

        Dim strRoot As String = Seed(Nothing, "64")
        Dim ex As Exception = Assert.Throws(Of ApplicationException)(Function() New CMachine())
        Assert.Equal("Failed to Check File Version - File " & Path.Combine(strRoot, "C/OSP-P/VOLANTE/CRAD/GCMDAPI.EXE") & " is not existed", ex.Message)

        strRoot = Seed(strOld, "64")
        ex = Assert.Throws(Of ApplicationException)(Function() New CMachine())
        Assert.Equal(Path.Combine(strRoot, "C/OSP-P/VOLANTE/CRAD/GCMDAPI.EXE") & " must have version 1.0.0.0 or above", ex.Message)

        Seed(strNew, Nothing)
        ex = Assert.Throws(Of Exception)(Function() New CMachine())
        Assert.Equal("Cannot detect control type 0", ex.Message)

        Seed(strNew, "64")
        ex = Assert.Throws(Of ApplicationException)(Function() New CMachine())
        Assert.Equal("E01080010002 Failed to check out feature 'Lorvelio.CGDATAPI.All' version '0.0' - No such feature exists or no licence server answers (-5)", ex.Message)
    End Sub

End Class
