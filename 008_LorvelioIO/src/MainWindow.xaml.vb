' Shows a WPF window that lists machine IO points, filters them by search terms, signal type and
' mapping, and polls their live status on a background thread. On load it connects to the Lorvelio
' API, gets the point list from a LorvelioIOReader and wraps it in a collection view whose Filter
' the search, radio, checkbox and set handlers replace. The scan thread starts on the first search
' or set load and reads each point that passes the current filter, pausing about 100 ms between
' passes, until the window closes or a read fails. Chosen points go into a watch list that can be
' saved to and loaded from named IO sets, kept in an XML file picked by machine type.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports LINQtoCSV
Imports System.IO
Imports NLog
Imports System.Threading
Partial Public Class MainWindow
    Inherits Window
    ''' <summary>
    ''' Search terms the filter tests against point names and comments; an empty list makes the
    ''' filter hide every point.
    ''' </summary>
    Private _searchList As List(Of String)
    Private _WatchItemList As ObservableCollection(Of LorvelioIOPointInfo)
    ''' <summary>
    ''' Like pattern matched against the first two characters of each point name; "*" lets every
    ''' type through.
    ''' </summary>
    Private _IoTypeSearchPrefix As String = "*"
    Public Property SignalCollection As ICollectionView
    Private _Lorvelio As Iokuma
    Private _ScanThread As Thread
    ''' <summary>
    ''' Cleared on close or on a failed read; the scan loop checks it on every pass and before every
    ''' point read.
    ''' </summary>
    Private _Scanning As Boolean = True
    ''' <summary>
    ''' Nothing in this window sets it, so WaitOne only serves as a pause of up to 100 ms between
    ''' scan passes.
    ''' </summary>
    Private ReadOnly _Reset As New AutoResetEvent(False)
    ''' <summary>
    ''' Replaced by LoadIOSets with a per-machine file; SaveIOSets writes to whatever path is set
    ''' last.
    ''' </summary>
    Private _IoSetFilePath As Object = CurDir() & "\IOSETS.XML"
    Private IOSetCollection As New ObservableCollection(Of IOSet)
    ''' <summary>
    ''' Chooses which simulation set file LoadIOSets(Sim) uses, so it must be updated before that
    ''' call.
    ''' </summary>
    Private _SimMachineType As enumMachineType = enumMachineType.Mill
    Private _IOReader As LorvelioIOReader
    Private Shared ReadOnly logger As Logger = LogManager.GetCurrentClassLogger()
    Public Property CurrentSignalType As SignalTypeEnum = SignalTypeEnum.All
    Sub New()

        ' A missing or unreadable icon resource is logged and shown, and the window still opens
        ' without it.
        Try
            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            Dim iconStream As Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Lorvelio_IO.Gicon.ico")

            Me.Icon = System.Windows.Media.Imaging.BitmapFrame.Create(iconStream)
        Catch ex As Exception
            LogError("Problem Getting icon", ex)
        End Try
        AddHandler Me.Loaded, AddressOf MainWindow_Loaded
    End Sub

    ''' <summary>
    ''' The API must be up before LoadIOSets, which asks it for the machine type; an exception from
    ''' InitLorvelio leaves this handler before anything else is set up. The scan thread is only
    ''' created here, not started.
    ''' </summary>
    Private Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs)
        InitLorvelio()
        _IOReader = New LorvelioIOReader
        _searchList = New List(Of String)
        SignalCollection = CollectionViewSource.GetDefaultView(_IOReader.GetLorvelioIOList())
        _ScanThread = New Thread(AddressOf ScanIO)
        lbIOSets.ItemsSource = IOSetCollection
        LoadIOSets(_Lorvelio.GetMachineType())
        DataContext = Me
    End Sub

    ''' <summary>
    ''' Turns each API setup problem into an exception with a readable message. Exceptions thrown
    ''' inside the first Catch leave the method as they are, because a sibling Catch does not handle
    ''' them; the second Catch only replaces other failures from GetAPI.
    ''' </summary>
    Private Sub InitLorvelio()
        Try
            _Lorvelio = LorvelioAPIFactory.GetAPI()
        Catch ex As APIInializeException
            Dim Message As String = "Lorvelio Initialization error"

            Select Case ex.APIProblem

                Case EnumAPIProblem.NotInstalled
                    Message = "The API has not been installed on this machine. Please contact your distributor to get a copy for your machine."
                    Throw New Exception(Message)
                Case EnumAPIProblem.OutOfDate
                    Message = "The version of the API installed on this machine is out of date.  The required version is 1.15.1 or greater. Please contact your distributor for an updated version."
                    Throw New Exception(Message)
                Case EnumAPIProblem.CommunicationError
                    Throw New Exception("Problem initializing the Lorvelio API", ex.InnerException)
                Case Else
                    Throw New Exception("Unknown error initializing the Lorvelio API", ex)
            End Select
        Catch ex As Exception
            Throw New Exception("Initializing Lorvelio API")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the search list from the text box and starts the scan thread the first time a search
    ''' runs.
    ''' </summary>
    Private Sub btnSearchIO_Click(sender As Object, e As RoutedEventArgs) Handles btnSearchIO.Click
        Try
            Dim IoSearchPattern As String
            Dim quotePattern As String
            _searchList.Clear()
            IoSearchPattern = txtIOSearch.Text.ToUpper()
            If Not String.IsNullOrEmpty(IoSearchPattern) Then
                'we are searching for the comment, so no parsing
                quotePattern = String.Format("{0}?*{0}", """")
                If IoSearchPattern Like quotePattern Then
                    _searchList.Add(IoSearchPattern.Replace("""", ""))
                Else
                    ' Unquoted text is split on spaces into separate terms, so "X01 COOLANT" gives
                    ' the two terms X01 and COOLANT, either of which may match.
                    _searchList = IoSearchPattern.Split(" ").ToList()
                End If
            End If

            ApplySearchFilter()
            If Not _ScanThread.IsAlive Then
                _ScanThread.Start()
            End If
        Catch ex As Exception
            LogError("A Problem was encountered while searching for {0}: {1}", ex, txtIOSearch.Text, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the view's filter. Without ExactMatch each term is wrapped as *TERM*, so it matches
    ''' anywhere in the upper-cased name or comment; with ExactMatch the whole name or comment has
    ''' to match the term.
    ''' </summary>
    Private Sub ApplySearchFilter(Optional ExactMatch As Boolean = False)

        SignalCollection.Filter = _
            Function(IoPoint)

                Dim Willdisplay As Boolean = False
                Dim SearchPattern As String
                Dim ioPointInfo = TryCast(IoPoint, LorvelioIOPointInfo)
                If ioPointInfo IsNot Nothing Then
                    If _searchList.Count = 0 Then
                        Return False
                    End If
                    For Each item In _searchList

                        SearchPattern = If(ExactMatch, item.ToUpper(), String.Format("*{0}*", item.ToUpper))
                        ' The type test uses the first two characters of Name; for example "i[!p]"
                        ' passes an "i" followed by anything but "p", and "*" passes every name.
                        If (ioPointInfo.Name.ToUpper Like SearchPattern OrElse ioPointInfo.Comment.ToUpper Like SearchPattern) AndAlso ioPointInfo.Name.Substring(0, 2) Like _IoTypeSearchPrefix Then
                            ' Points whose LogicActive is not "L" always pass; "L" points pass
                            ' only while the exclude-unmapped box is unchecked.
                            Dim filterPLC = If(ioPointInfo.LogicActive <> "L", False, Not chkExcludeUnmapped.IsChecked)

                            If filterPLC = True OrElse ioPointInfo.LogicActive <> "L" Then
                                Willdisplay = True
                                Exit For
                            End If

                        End If
                    Next
                End If
                Return Willdisplay
            End Function

    End Sub

    ''' <summary>
    ''' Maps the chosen signal type to a two-character Like prefix and reapplies the current search
    ''' with it.
    ''' </summary>
    Private Sub RadioButtonList_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles RadioButtonList.SelectionChanged
        If SignalCollection Is Nothing Then Exit Sub
        Dim SearchPrefix = "*"
        Select Case CurrentSignalType
            Case SignalTypeEnum.All
                SearchPrefix = "*"
            Case SignalTypeEnum.Inputs
                SearchPrefix = "i[!p]"
            Case SignalTypeEnum.Outputs
                SearchPrefix = "o[!p]"
            Case SignalTypeEnum.PanelInputs
                SearchPrefix = "ip"
            Case SignalTypeEnum.PanelOutputs
                SearchPrefix = "op"
        End Select
        _IoTypeSearchPrefix = SearchPrefix
        ApplySearchFilter()
    End Sub

    Private Sub txtIOSearch_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles txtIOSearch.PreviewKeyDown
        If e.Key = Input.Key.Enter Then
            ' Enter runs the same path as the Search button.
            btnSearchIO_Click(Me, Nothing)
        End If
    End Sub

    Private Sub chkExcludeUnmapped_Checked(sender As Object, e As RoutedEventArgs) Handles chkExcludeUnmapped.Checked, chkExcludeUnmapped.Unchecked
        If SignalCollection Is Nothing Then Exit Sub
        ApplySearchFilter()
    End Sub

    Private Sub btnFilterLink_Click(sender As Object, e As RoutedEventArgs) Handles btnFilterLink.Click
        Try
            Process.Start("http://msdn.microsoft.com/en-us/library/swf8kaxw(v=vs.71).aspx")
        Catch ex As Exception
            LogError("Can't display this right now: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Narrows the list to every point sharing the selected point's Address; the next search,
    ''' checkbox or radio change replaces this filter.
    ''' </summary>
    Private Sub btnShowWord_Click(sender As Object, e As RoutedEventArgs) Handles btnShowWord.Click
        If lbIO.SelectedItem Is Nothing Then Exit Sub
        Dim CurrentSelectedItemForSignalDetailView As LorvelioIOPointInfo = CType(lbIO.SelectedItem, LorvelioIOPointInfo)
        SignalCollection.Filter =
            Function(IoPoint)
                Dim ioPointInfo = TryCast(IoPoint, LorvelioIOPointInfo)
                If ioPointInfo IsNot Nothing Then
                    Return (ioPointInfo.Address = CurrentSelectedItemForSignalDetailView.Address)
                End If
                Return False
            End Function
    End Sub

    ''' <summary>
    ''' Runs on the scan thread. Each pass rebuilds the query over SignalCollection, so a view
    ''' replaced by sim mode is picked up on the next pass.
    ''' </summary>
    Private Sub ScanIO()

        Do While _Scanning

            Try
                Dim IOCol = From item As LorvelioIOPointInfo In SignalCollection

                ' ToList takes a fixed list before the per-point reads begin. It runs on the UI
                ' thread, which refreshes the view whenever a search or filter changes.
                For Each ioPoint As LorvelioIOPointInfo In Dispatcher.Invoke(Function() IOCol.ToList())
                    If Not _Scanning Then
                        Exit Sub
                    End If

                    ' Status is written straight onto the shared point object, so the list and the
                    ' watch list show the same value.
                    ioPoint.Status = _Lorvelio.GetIoBitStatus(ioPoint)
                Next

            Catch ex As Exception
                ' Any read failure stops scanning for good; the loop ends after this pass's pause.
                _Scanning = False
                LogError("We have encountered a problem trying to update the IO signals. Close the application and try again. Details: " & ex.Message, ex)
            End Try
            _Reset.WaitOne(100)
        Loop
    End Sub

#Region "Sim Mode"

    ''' <summary>
    ''' Toggles between mill and lathe simulation by the button's current text and picks the
    ''' matching simulation file setting.
    ''' </summary>
    Private Sub btnSimMode_Click(sender As Object, e As RoutedEventArgs) Handles btnSimMode.Click
        If btnSimMode.Content = "Sim Mode: Mill" Then
            btnSimMode.Content = "Sim Mode: Lathe"
            My.Settings.SimFile = "LatheSimIO.CSV"
            _SimMachineType = enumMachineType.Lathe
        Else
            btnSimMode.Content = "Sim Mode: Mill"
            My.Settings.SimFile = "MillSimIo.CSV"
            _SimMachineType = enumMachineType.Mill
        End If

        ' The signal view is rebuilt from the newly chosen simulation file. The current filter is
        ' carried over, so the new list and the scan keep to the same search.
        Dim SignalFilter = SignalCollection.Filter
        SignalCollection = CollectionViewSource.GetDefaultView(_IOReader.GetLorvelioIOList())
        SignalCollection.Filter = SignalFilter
        lbIO.ItemsSource = SignalCollection
        ' Runs after _SimMachineType is set, since the Sim case picks its file from it; this also
        ' empties the watch list.
        LoadIOSets(enumMachineType.Sim)

    End Sub


#End Region


#Region "Watch List"

    ''' <summary>
    ''' Adds each selected point once; points already in the watch list are skipped.
    ''' </summary>
    Private Sub btnAddToWatchlist_Click(sender As Object, e As RoutedEventArgs) Handles btnAddToWatchlist.Click
        If lbIO.SelectedItems Is Nothing Then
            Exit Sub
        End If
        If lbIO.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        If _WatchItemList Is Nothing Then
            _WatchItemList = New ObservableCollection(Of LorvelioIOPointInfo)
        End If
        For Each item In lbIO.SelectedItems
            If Not _WatchItemList.Contains(CType(item, LorvelioIOPointInfo)) Then
                _WatchItemList.Add(CType(item, LorvelioIOPointInfo))
            End If
        Next
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As RoutedEventArgs) Handles btnRemove.Click
        If lbWatchList.SelectedItems Is Nothing Then
            Exit Sub
        End If
        If lbWatchList.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Removes the point held in SelectedItem.
        _WatchItemList.Remove(CType(lbWatchList.SelectedItem, LorvelioIOPointInfo))
    End Sub

    Private Sub btnRemoveAll_Click(sender As Object, e As RoutedEventArgs) Handles btnRemoveAll.Click
        _WatchItemList.Clear()
    End Sub

#End Region

#Region "IOSETS"
    ''' <summary>
    ''' With a set selected and the name box empty, that set's signals are replaced; any typed name
    ''' adds a new set instead. Signals are copied into a new collection, so later watch list edits
    ''' do not change the saved set.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As RoutedEventArgs) Handles btnSave.Click
        Try
            Dim CurrentlySelectedItem As IOSet = CType(lbIOSets.SelectedItem, IOSet)
            If CurrentlySelectedItem Is Nothing AndAlso String.IsNullOrEmpty(txtSetName.Text) = True Then
                MessageBox.Show("Enter a name for this set")
            ElseIf _WatchItemList.Count = 0 Then
                MessageBox.Show("Add some signals to the list first")
            Else

                If Me.IOSetCollection Is Nothing Then Me.IOSetCollection = New ObservableCollection(Of IOSet)

                Dim FoundIoset As IOSet
                If CurrentlySelectedItem IsNot Nothing Then
                    FoundIoset = CurrentlySelectedItem
                Else
                    FoundIoset = IOSetCollection.ToList().Find(Function(x) x.Name = txtSetName.Text)
                End If

                If FoundIoset Is Nothing Then
                    Me.IOSetCollection.Add(New IOSet With {.Name = Me.txtSetName.Text, .Signals = New ObservableCollection(Of LorvelioIOPointInfo)(_WatchItemList)})
                Else
                    If txtSetName.Text = String.Empty Then
                        FoundIoset.Signals = New ObservableCollection(Of LorvelioIOPointInfo)(_WatchItemList)
                    Else
                        Me.IOSetCollection.Add(New IOSet With {.Name = Me.txtSetName.Text, .Signals = New ObservableCollection(Of LorvelioIOPointInfo)(_WatchItemList)})
                    End If

                End If

                SaveIOSets()
            End If


            ' The name box is cleared even when a message above was shown instead of saving.
            txtSetName.Text = String.Empty
        Catch ex As Exception
            LogError("Problem saving your IO Set: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The watch list becomes the set's own collection, not a copy, so removing watch points also
    ''' changes that set in memory. The filter then shows only points whose names match the set's
    ''' names exactly.
    ''' </summary>
    Private Sub btnSetLoad_Click(sender As Object, e As RoutedEventArgs) Handles btnSetLoad.Click
        Try
            If lbIOSets.SelectedItem Is Nothing Then Exit Sub
            Dim setToLoad As IOSet
            setToLoad = CType(lbIOSets.SelectedItem, IOSet)
            _WatchItemList = setToLoad.Signals
            lbWatchList.ItemsSource = _WatchItemList
            _searchList = (From s In setToLoad.Signals Select s.Name).ToList
            ApplySearchFilter(True)
            If Not _ScanThread.IsAlive Then
                _ScanThread.Start()
            End If
        Catch ex As Exception
            LogError("Problem loading the selected IO Set: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the set file from the machine type; any other type keeps the previous path. Paths are
    ''' built from the current directory at the time of the call.
    ''' </summary>
    Private Sub LoadIOSets(MachineType As enumMachineType)
        Try

            Select Case MachineType
                Case enumMachineType.Lathe
                    _IoSetFilePath = CurDir() & "\LATHE_IOSETS.XML"

                Case enumMachineType.Mill
                    _IoSetFilePath = CurDir() & "\MILL_IOSETS.XML"
                Case enumMachineType.Sim
                    If _SimMachineType = enumMachineType.Mill Then
                        _IoSetFilePath = CurDir() & "\SIM_Mill_IOSETS.XML"

                    Else
                        _IoSetFilePath = CurDir() & "\SIM_Lathe_IOSETS.XML"

                    End If
            End Select

            ' The sets of the previous mode are dropped first, so none of them stay listed when
            ' this set file is missing or unreadable.
            IOSetCollection.Clear()
            If System.IO.File.Exists(_IoSetFilePath) Then
                ' A new collection replaces the field, so the list box is rebound to show it;
                ' rebinding through Nothing first makes the list box take the new source.
                IOSetCollection = New ObservableCollection(Of IOSet)(ListSerializer.GetListOfObjects(Of IOSet)(My.Computer.FileSystem.ReadAllText(_IoSetFilePath)))
                lbIOSets.ItemsSource = Nothing
                lbIOSets.DisplayMemberPath = "Name"
                lbIOSets.ItemsSource = IOSetCollection
            End If
            ' Every load starts with an empty watch list, bound again so the list box shows the
            ' new collection.
            _WatchItemList = New ObservableCollection(Of LorvelioIOPointInfo)
            lbWatchList.ItemsSource = _WatchItemList
        Catch ex As Exception
            ' The error is shown and logged here, as in SaveIOSets, so an unreadable set file
            ' leaves the window open.
            LogError("Error loading IO Sets: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the whole set collection as XML, overwriting the file at the path chosen by the last
    ''' LoadIOSets.
    ''' </summary>
    Private Sub SaveIOSets()
        Try
            My.Computer.FileSystem.WriteAllText(_IoSetFilePath, ListSerializer.GetXML(Of IOSet)(IOSetCollection.ToList()), False)
        Catch ex As Exception
            LogError("Problem saving IOsets: " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "Error Handling"
    ''' <summary>
    ''' Logs the error with its exception and shows the same message in a box.
    ''' </summary>
    Private Sub LogError(Message As String, Err As Exception)
        logger.ErrorException(Message, Err)
        MessageBox.Show(Message, "Lorvelio IO error")
    End Sub

    ''' <summary>
    ''' Formats the message with args first, for example {0} and {1} in the search handler take the
    ''' search text and the exception message.
    ''' </summary>
    Private Sub LogError(Message As String, Ex As Exception, ParamArray args() As Object)
        LogError(String.Format(Message, args), Ex)
    End Sub

#End Region

    ''' <summary>
    ''' Stops the scan loop and waits up to one second for the thread to finish its current read
    ''' before the API is closed. Any exception during shutdown ends the process at once through
    ''' End.
    ''' </summary>
    Private Sub MainWindow_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Try
            _Scanning = False
            If Not _ScanThread Is Nothing Then
                _ScanThread.Join(1000)
                _ScanThread = Nothing
            End If
            SignalCollection = Nothing
            If Not _Lorvelio Is Nothing Then
                _Lorvelio.close()
            End If

        Catch ex As Exception
            End
        End Try

    End Sub

End Class
