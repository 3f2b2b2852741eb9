''' <summary>
''' Raised by LorvelioAPIFactory when no machine API can be started; APIProblem tells why.
''' </summary>
Public Class APIInializeException
    Inherits Exception

    Public ReadOnly Property APIProblem As EnumAPIProblem

    Public Sub New(Problem As EnumAPIProblem, Message As String, Optional Inner As Exception = Nothing)
        MyBase.New(Message, Inner)
        APIProblem = Problem
    End Sub
End Class
