' Holds one I/O point read from a machine's CSV dump, with LINQtoCSV attributes mapping columns by
' 1-based field index. Address, Bit and Status raise PropertyChanged only when the new value
' differs, so bound views refresh only on real changes. The other string columns are plain
' auto-properties that raise nothing. IOType derives a 0/1 class from Address.
Imports System.ComponentModel
Imports LINQtoCSV

Public Class LorvelioIOPointInfo
    Implements INotifyPropertyChanged


    Private _address As Integer?
    Private _bit As Integer?
    Private _status As Boolean = False
    Private _comment As String

    'Lathe CSV
    '[Addr],[Bit],[A],[Msk],[St],[Label],[Comment]
    'Mill CSV
    '[Addr],[Bit],[A],[State],[Label]

    <CsvColumnAttribute(Name:="Addr", FieldIndex:=1, CanBeNull:=True)>
    Public Property Address As Integer?
        Get
            Return _address
        End Get
        Set(value As Integer?)
            ' Comparing a nullable Integer with Nothing yields Nothing, which If treats as False,
            ' so setting to or from Nothing always assigns and notifies.
            If value = _address Then Return
            _address = value
            NotifyPropertyChanged("Address")
        End Set
    End Property

    <CsvColumnAttribute(Name:="Bit", FieldIndex:=2, CanBeNull:=True)>
    Public Property Bit As Integer?
        Get
            Return _bit
        End Get
        Set(value As Integer?)
            If value = _bit Then Return
            _bit = value
            NotifyPropertyChanged("Bit")
        End Set
    End Property

    <CsvColumnAttribute(Name:="A", FieldIndex:=3, CanBeNull:=True)>
    Public Property LogicActive As String

    <CsvColumnAttribute(Name:="Msk", FieldIndex:=4, CanBeNull:=True)>
    Public Property Mask As String


    <CsvColumnAttribute(Name:="St", FieldIndex:=5, CanBeNull:=True)>
    Public Property State As String

    <CsvColumnAttribute(Name:="Label", FieldIndex:=6, CanBeNull:=True)>
    Public Property Name As String
    <CsvColumnAttribute(Name:="Comment", FieldIndex:=7, CanBeNull:=True)>
    Public Property Comment As String
        Get
            ' A null comment becomes an empty string on first read, so callers never get Nothing.
            If _comment Is Nothing Then _comment = ""
            Return _comment
        End Get
        Set(value As String)
            _comment = value
        End Set
    End Property

    Public Property Status As Boolean
        Get
            Return _status
        End Get
        Set(value As Boolean)
            If value = _status Then Return
            _status = value
            NotifyPropertyChanged("Status")
        End Set
    End Property

    ''' <summary>
    ''' Requires the Address Stored as an integer
    ''' <remarks>Address less than 500 is an output on the lathe and mill
    ''' Address grater than 500 is a lathe input
    ''' Address greater than 600 is a mill input</remarks>
    ''' </summary>
    Public ReadOnly Property IOType As Integer
        Get
            ' A missing address counts as 0, the same as a low address.
            If Address Is Nothing Then Return 0
            ' Address 499 gives 0, while 500 and 650 both give 1, since only the 500 threshold is
            ' tested.
            Return If(Address < 500, 0, 1)
        End Get
    End Property

    Private Sub NotifyPropertyChanged(PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged


End Class
