Imports System.Data.SQLite

''' <summary>
''' Column types of CSQLiteColumn.
''' </summary>
Friend Enum ColType
    Text
    [Integer]
End Enum

''' <summary>
''' Runs queries on a command whose connection the caller has opened.
''' </summary>
Friend Class CSQLiteHelper
    Private m_objCommand As SQLiteCommand

    Public Sub New(ByVal objCommand As SQLiteCommand)
        m_objCommand = objCommand
    End Sub

    Public Function [Select](ByVal strQuery As String) As DataTable
        Dim dtbResult As New DataTable()

        m_objCommand.CommandText = strQuery
        Using objAdapter As New SQLiteDataAdapter(m_objCommand)
            objAdapter.Fill(dtbResult)
        End Using
        Return dtbResult
    End Function
End Class
