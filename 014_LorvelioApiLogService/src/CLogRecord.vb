Imports System.Runtime.Serialization

Namespace Data
    ''' <summary>
    ''' One row of the Logging table, as Log queues it and GetLogs returns it.
    ''' </summary>
    <DataContract()> _
    Public Class CLogRecord
        <DataMember()> Public Property DateLogged As DateTime
        <DataMember()> Public Property AppName As String
        <DataMember()> Public Property ClassName As String
        <DataMember()> Public Property MethodName As String
        <DataMember()> Public Property IOParameters As String
        <DataMember()> Public Property LoggingLevel As Integer
        <DataMember()> Public Property Message As String
    End Class
End Namespace
