''' <summary>
''' Describes one SQLite table column by its name, data type, primary-key, autoincrement, not-null
''' and default settings, and keeps such descriptions in CCSQLiteColumnList. The constructors that
''' take isAutoIncrement turn an autoincrement column into an integer primary key. The list wraps a
''' List(Of CSQLiteColumn) and checks for a duplicate column name on Add, Insert and indexed set. A
''' list built only through these members therefore holds each name once.
''' </summary>
Friend Class CSQLiteColumn
    Public ColumnName As String = ""
    Public PrimaryKey As Boolean = False
    Public ColDataType As ColType = ColType.Text
    Public AutoIncrement As Boolean = False
    Public NotNull As Boolean = False
    Public DefaultValue As String = ""

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Gives a text column that is neither a key nor autoincrement; NotNull and DefaultValue keep
    ''' their field initializers.
    ''' </summary>
    Public Sub New(ByVal colName As String)
        Me.ColumnName = colName
        PrimaryKey = False
        ColDataType = ColType.Text
        AutoIncrement = False
    End Sub

    Public Sub New(ByVal colName As String, ByVal dataType As ColType)
        Me.ColumnName = colName
        Me.PrimaryKey = False
        Me.ColDataType = dataType
        Me.AutoIncrement = False
    End Sub

    ''' <summary>
    ''' True gives an integer primary key with autoincrement, matching SQLite's rule that
    ''' AUTOINCREMENT applies only to an INTEGER PRIMARY KEY; False gives a plain text column.
    ''' </summary>
    Public Sub New(ByVal colName As String, ByVal isAutoIncrement As Boolean)
        Me.ColumnName = colName
        If isAutoIncrement Then
            Me.PrimaryKey = True
            Me.ColDataType = ColType.Integer
            Me.AutoIncrement = True
        Else
            Me.PrimaryKey = False
            Me.ColDataType = ColType.Text
            Me.AutoIncrement = False
        End If
    End Sub

    Public Sub New(ByVal colName As String, ByVal dataType As ColType, ByVal isPrimaryKey As Boolean, _
                   ByVal isAutoIncrement As Boolean, ByVal isNotNull As Boolean, ByVal defaultText As String)
        Me.ColumnName = colName
        ' With isAutoIncrement set, dataType, isPrimaryKey, isNotNull and defaultText are all
        ' ignored, leaving NotNull False and DefaultValue empty.
        If isAutoIncrement Then
            Me.PrimaryKey = True
            Me.ColDataType = ColType.Integer
            Me.AutoIncrement = True
        Else
            Me.PrimaryKey = isPrimaryKey
            Me.ColDataType = dataType
            Me.AutoIncrement = False
            Me.NotNull = isNotNull
            Me.DefaultValue = defaultText
        End If
    End Sub
End Class

Friend Class CCSQLiteColumnList
    Implements System.Collections.Generic.IList(Of CSQLiteColumn)
    Private m_lstColumns As List(Of CSQLiteColumn)

    Public Sub New()
        m_lstColumns = New List(Of CSQLiteColumn)
    End Sub

    ''' <summary>
    ''' Scans every column, so each add costs time proportional to the list length; a match throws a
    ''' plain Exception before the list is changed.
    ''' </summary>
    Private Sub CheckColumnName(ByVal colName As String)
        Dim intIndex As Integer

        For intIndex = 0 To m_lstColumns.Count - 1
            If m_lstColumns.Item(intIndex).ColumnName = colName Then
                Throw New Exception(String.Format("Column name of [{0}] is already existed", colName.ToString))
            End If
        Next
    End Sub

    Public Function IndexOf(ByVal item As CSQLiteColumn) As Integer Implements IList(Of CSQLiteColumn).IndexOf
        Return m_lstColumns.IndexOf(item)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal item As CSQLiteColumn) Implements IList(Of CSQLiteColumn).Insert
        CheckColumnName(item.ColumnName)
        m_lstColumns.Insert(index, item)
    End Sub
    ''' <summary>
    ''' Removal needs no name check; it only frees that name for reuse.
    ''' </summary>
    Public Sub RemoveAt(ByVal index As Integer) Implements IList(Of CSQLiteColumn).RemoveAt
        m_lstColumns.RemoveAt(index)
    End Sub

    Default Public Property Item(ByVal index As Integer) As CSQLiteColumn Implements IList(Of CSQLiteColumn).Item
        Get
            Return m_lstColumns.Item(index)
        End Get
        Set(ByVal value As CSQLiteColumn)
            ' Skipped when the name is unchanged, otherwise the column being replaced would count
            ' as its own duplicate; e.g. replacing id with another id passes, but a name held at a
            ' different index throws.
            If Me.m_lstColumns.Item(index).ColumnName <> value.ColumnName Then
                CheckColumnName(value.ColumnName)
            End If
            m_lstColumns.Item(index) = value
        End Set
    End Property

    Public Sub Add(ByVal item As CSQLiteColumn) Implements ICollection(Of CSQLiteColumn).Add
        CheckColumnName(item.ColumnName)
        Me.m_lstColumns.Add(item)
    End Sub

    Public Sub Clear() Implements ICollection(Of CSQLiteColumn).Clear
        m_lstColumns.Clear()
    End Sub

    ''' <summary>
    ''' CSQLiteColumn defines no Equals, so Contains, Remove and IndexOf match the same object, not
    ''' the same column name.
    ''' </summary>
    Public Function Contains(ByVal item As CSQLiteColumn) As Boolean Implements ICollection(Of CSQLiteColumn).Contains
        Return m_lstColumns.Contains(item)
    End Function

    Public Sub CopyTo(ByVal array() As CSQLiteColumn, ByVal arrayIndex As Integer) Implements ICollection(Of CSQLiteColumn).CopyTo
        m_lstColumns.CopyTo(array, arrayIndex)
    End Sub

    Public ReadOnly Property Count() As Integer Implements ICollection(Of CSQLiteColumn).Count
        Get
            Return m_lstColumns.Count
        End Get
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean Implements ICollection(Of CSQLiteColumn).IsReadOnly
        Get
            Return False
        End Get
    End Property

    Public Function Remove(ByVal item As CSQLiteColumn) As Boolean Implements ICollection(Of CSQLiteColumn).Remove
        Return m_lstColumns.Remove(item)
    End Function

    Public Function GetEnumerator() As IEnumerator(Of CSQLiteColumn) Implements IEnumerable(Of CSQLiteColumn).GetEnumerator
        Return m_lstColumns.GetEnumerator()
    End Function

    Private Function IEnumerable_GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_lstColumns.GetEnumerator()
    End Function
End Class
