' Holds a named, observable collection of IO signal point records.
#Region "Imports"

Imports System.Collections.ObjectModel

#End Region ' Imports

Public Class IOSet

    Public Property Name As String

    Public Property Signals As ObservableCollection(Of LorvelioIOPointInfo)

End Class
