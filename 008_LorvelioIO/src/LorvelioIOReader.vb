Imports LINQtoCSV
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Threading


''' <summary>
''' 9/27/17:1.0.0 First incorporation
''' </summary>
Public Class LorvelioIOReader
    Implements IDisposable

    Private _testIOCsv As Stream
    Private _OkIoContext As CsvContext
    Public ReadOnly Property SimMode As Boolean
        Get
            Try
                ' This is checked again on every access, and FilePath and GetLorvelioIOList both
                ' depend on it.
                Return If(File.Exists("C:\OSP-P\OSPMNGCD.CNC"), False, True)
            Catch ex As Exception
                Throw New ApplicationException("There was a problem checking for the Data Management Card", ex)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' The filtered file has no header row, and only attributed properties are mapped by
    ''' FieldIndex.
    ''' </summary>
    Private ReadOnly _inputFileDescription As CsvFileDescription = New CsvFileDescription With
        {
            .SeparatorChar = ","c,
            .FirstLineHasColumnNames = False,
            .EnforceCsvColumnAttribute = True
        }
    Private _IOFileStreamReader As StreamReader 'Streamreader for the IO.Txt file byte array
    Public ReadOnly Property FilePath As String 'Only used on the machine
        Get
            ' Simulation reads an embedded resource, so it has no file path.
            Return If(SimMode, "", My.Computer.FileSystem.SpecialDirectories.Temp + "\IO.CSV")
        End Get
    End Property
    ''' <summary>
    ''' Returns a list of LorvelioIOPointInfo using a context and a File Description.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Exceptions generated inside of this function are handled within it. If not a simulation it attempts to generate the file needed for the function </remarks>
    Public Function GetLorvelioIOList() As IEnumerable(Of LorvelioIOPointInfo)
        _OkIoContext = New CsvContext
        If SimMode Then
            ' An earlier stream and reader from a previous call are released before they are replaced.
            If _IOFileStreamReader IsNot Nothing Then _IOFileStreamReader.Dispose()
            If _testIOCsv IsNot Nothing Then _testIOCsv.Dispose()
            ' The resource name is the root namespace plus the file name from settings.
            _testIOCsv = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Lorvelio_IO." & My.Settings.SimFile)
            ' The stream and reader stay in fields until Dispose releases them.
            _IOFileStreamReader = New StreamReader(_testIOCsv)
            Return _OkIoContext.Read(Of LorvelioIOPointInfo)(_IOFileStreamReader, _inputFileDescription)
        Else
            GenerateFile()
            Return _OkIoContext.Read(Of LorvelioIOPointInfo)(FilePath, _inputFileDescription)
        End If
    End Function

    ''' <summary>
    ''' Generates the needed CSV file for the machine using the IOTXTOUT.EXE utility and trimming unsupported lines
    ''' </summary>
    ''' <remarks>There are some checks within this function to keep the IO.csv file from being generated if it already exists. 
    ''' Meaning that if it exists nothing happens</remarks>
    Private Sub GenerateFile()
        ' An existing IO.CSV is reused as is; delete it to force regeneration.
        If File.Exists(FilePath) Then Return
        Dim RawFilePath As String = My.Computer.FileSystem.SpecialDirectories.Temp + "\rawIO.csv"

        ' This keeps only lines shaped like address, bit, two optional flags, an optional digit,
        ' then a label starting with o or i. It is not anchored, so a match may start mid-line.
        Dim OkIoFilter As New Regex("\d{1,3},\d{1,2},\w?,\w?,\d?,(?:op\w+,|ip\w+,|o\w+,|i\w+,).*",
                                    RegexOptions.Compiled Or RegexOptions.IgnoreCase Or
                                    RegexOptions.IgnorePatternWhitespace Or
                                    RegexOptions.CultureInvariant)

        If File.Exists("C:\OSP-P\TOOLS\IOTXTOUT.EXE") Then
            ' The output path is quoted so a temp path with spaces stays one argument.
            Dim args As String = String.Format(" /L /B /File=""{0}""", RawFilePath)

            'oproc is level 2 so there shouldn't be a problem with killing the kill the utility
            'IOTXTOUT.EXE usually takes 8-10 seconds on mill and lathe
            Using oproc As System.Diagnostics.Process = System.Diagnostics.Process.Start("C:\OSP-P\TOOLS\IOTXTOUT.EXE", args)
                ' 30000 ms is 30 seconds, about three times the usual run.
                If Not oproc.WaitForExit(30000) Then
                    oproc.Kill()
                    Throw New TimeoutException("Timeout waiting for IOFile generator")
                End If
                oproc.Close()
            End Using
            Thread.Sleep(2000) 'Just in case it needs a little time to write to disk.
        End If

        ' Without the utility, a raw file placed in temp by hand is still processed.
        If File.Exists(RawFilePath) Then
            Try
                Using RawIOFile As New StreamReader(RawFilePath)
                    ' instance of the StringBuilder to append data to old data
                    Dim sw As New StringBuilder
                    Dim sLineById As String
                    While Not RawIOFile.EndOfStream
                        sLineById = RawIOFile.ReadLine()
                        'Match Range Address of 0-999 and bit 0-31
                        If OkIoFilter.IsMatch(sLineById) Then sw.AppendLine(sLineById)
                    End While
                    ' This writes even when no line matched; the empty file then stops
                    ' regeneration on later calls.
                    File.WriteAllText(FilePath, sw.ToString())
                End Using
                'Clean up RawIO.csv so it doesn't show up in logic source folder
                If File.Exists(RawFilePath) Then File.Delete(RawFilePath)
            Catch ex As Exception
                ' The raw file is deleted only after a successful write, so it stays for
                ' inspection on failure.
                Throw New Exception("Problem processing the IO.csv file", ex)
            End Try
        Else
            Throw New Exception("Cannot generate IO.CSV because this is not a machine and the RawIO.csv file can't be found. Place a generated copy of the RawIO.csv file in the output directory to test")
        End If
    End Sub


#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Repeated calls release the resources only once.
        If Not Me.disposedValue Then
            If disposing Then
                If _IOFileStreamReader IsNot Nothing Then _IOFileStreamReader.Dispose()
                If _testIOCsv IsNot Nothing Then _testIOCsv.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
