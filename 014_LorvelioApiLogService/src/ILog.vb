Imports System.ServiceModel
Imports Lorvelio.Api.LogService.Data

''' <summary>
''' The logging service contract that CLogService implements.
''' </summary>
<ServiceContract()> _
Public Interface ILog
    ''' <summary>
    ''' Records one entry; CLogService only queues it and a writer thread stores it later, so
    ''' GetLogs may not return it at once.
    ''' </summary>
    <OperationContract()> _
    Sub Log(ByVal strApplicationName As String, _
            ByVal strClassName As String, _
            ByVal strMethodName As String, _
            ByVal strIOparameters As String, _
            ByVal strMessage As String, _
            ByVal intLoggingLevel As Integer)

    ''' <summary>
    ''' Returns the entries logged between the two dates at or below intLoggingLevel; each text
    ''' filter is trimmed and matched as a prefix, and an empty one matches everything.
    ''' </summary>
    <OperationContract()> _
    Function GetLogs(ByVal dtStartDate As DateTime, _
                     ByVal dtEndDate As DateTime, _
                     ByVal strApplicationName As String, _
                     ByVal strClassName As String, _
                     ByVal strMethodName As String, _
                     ByVal strIOparameters As String, _
                     ByVal strMessage As String, _
                     ByVal intLoggingLevel As Integer) As List(Of CLogRecord)
End Interface
