Imports System.Collections.ObjectModel
Imports System.Configuration
Imports System.IO
Imports Lorvelio_IO
Imports Xunit

''' <summary>
''' All tests share the program's one settings object, so a SimFile value set by one test stays set
''' for the next.
''' </summary>
Public Class LorvelioIOTests
    ' The program's SimFile setting, which the screen's Sim Mode button switches.
    Private Shared ReadOnly Settings As ApplicationSettingsBase = GetType(LorvelioIOReader).Assembly.GetType("Lorvelio_IO.My.MySettings").GetProperty("Default").GetValue(Nothing)

    ''' <summary>
    ''' Points SimFile at the given CSV and requires the reader to start in simulation mode before
    ''' it copies out the point list.
    ''' </summary>
    Private Shared Function ReadSimList(strSimFile As String) As List(Of LorvelioIOPointInfo)
        Settings("SimFile") = strSimFile
        Using objReader As New LorvelioIOReader
            Assert.True(objReader.SimMode)
            Return objReader.GetLorvelioIOList().ToList()
        End Using
    End Function

    <Fact>
    Public Sub GetLorvelioIOList_ReadsMillAndLatheSimulationCsv()
        Dim lstMill = ReadSimList("MillSimIo.CSV")
        Dim objPoint = lstMill.Last()
        Assert.Equal(9, lstMill.Count)
        Assert.Equal(612, objPoint.Address)
        Assert.Equal(1, objPoint.Bit)
        Assert.Equal("ipPALLET_SEATED", objPoint.Name)
        Assert.Equal("Pallet seated, table A", objPoint.Comment)
        Assert.Equal("L", lstMill(2).LogicActive)

        Dim lstLathe = ReadSimList("LatheSimIO.CSV")
        Assert.Equal(10, lstLathe.Count)
        Assert.Equal("oSPINDLE_RUN", lstLathe.First().Name)
    End Sub

    <Fact>
    Public Sub SimulationIokuma_ReadsBitStates()
        ' GetAPI returns a SimIokuma only when a fresh reader reports SimMode; otherwise it throws
        ' APIInializeException with NoAPI.
        Dim objApi As Iokuma = LorvelioAPIFactory.GetAPI()
        Dim lstMill = ReadSimList("MillSimIo.CSV")
        For Each objPoint In lstMill
            ' SimIokuma reports a point as on only when its State is "1", so the four names
            ' expected below are the rows with that state.
            objPoint.Status = objApi.GetIoBitStatus(objPoint)
        Next
        ' close does nothing for the simulation, so GetMachineType still answers afterwards.
        objApi.close()

        Assert.Equal(enumMachineType.Sim, objApi.GetMachineType())
        Assert.Equal({"oSPINDLE_FWD", "opAPC_READY", "iCYCLE_START", "ipTOOL_CLAMPED"}, From p In lstMill Where p.Status Select p.Name)
    End Sub

    <Fact>
    Public Sub IOSet_SavedToXmlAndLoadedBack()
        Dim lstMill = ReadSimList("MillSimIo.CSV")
        Dim objSet As New IOSet With {.Name = "Start", .Signals = New ObservableCollection(Of LorvelioIOPointInfo)(lstMill.Take(2))}
        ' A fixed name in the temp folder, overwritten on every run.
        Dim strFile = Path.Combine(Path.GetTempPath(), "SIM_Mill_IOSETS.XML")

        File.WriteAllText(strFile, ListSerializer.GetXML(Of IOSet)(New List(Of IOSet) From {objSet}))
        Dim objLoaded = ListSerializer.GetListOfObjects(Of IOSet)(File.ReadAllText(strFile)).Single()

        Assert.Equal("Start", objLoaded.Name)
        Assert.Equal({"oSPINDLE_FWD", "oCHIP_CONVEYOR"}, From s In objLoaded.Signals Select s.Name)
        ' The second of the two saved signals keeps its address 20 and bit 1 through the XML round
        ' trip.
        Assert.Equal(20, objLoaded.Signals(1).Address)
        Assert.Equal(1, objLoaded.Signals(1).Bit)
    End Sub

    <Fact>
    Public Sub ListSerializer_RejectsEmptyAndMalformedXml()
        ' An empty string must fail with ArgumentNullException and truncated XML with
        ' InvalidOperationException, rather than give an empty list.
        Assert.Throws(Of ArgumentNullException)(Function() ListSerializer.GetListOfObjects(Of IOSet)(""))
        Assert.Throws(Of InvalidOperationException)(Function() ListSerializer.GetListOfObjects(Of IOSet)("<ArrayOfIOSet><IOSet>"))
    End Sub

    <Fact>
    Public Sub IOType_SplitsOutputsAndInputsAt500()
        ' IOType changes from 0 to 1 at address 500; a new point's default address of 0 gives 0.
        Assert.Equal(0, New LorvelioIOPointInfo With {.Address = 499}.IOType)
        Assert.Equal(1, New LorvelioIOPointInfo With {.Address = 500}.IOType)
        Assert.Equal(0, New LorvelioIOPointInfo().IOType)
    End Sub
End Class
