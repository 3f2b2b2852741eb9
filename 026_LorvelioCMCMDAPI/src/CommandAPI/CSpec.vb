' Wraps a spec query around CBase. Both constructors pass the class ID and the name "CSpec", plus
' an optional logging name, to the base and then log their own call. GetInterfaceVersion reads the
' running assembly's four-part version and logs what it returns. Its calls are serialized by one
' lock shared by all CSpec instances. Each member builds a log prefix in Try, sends failures to
' AllExceptionHandler and logs in Finally.
Imports Lorvelio.CMCMDAPI.General
Imports Lorvelio.CMCMDAPI.Enumerations

Namespace CommandAPI
Partial Public Class CSpec
    Inherits CBase

    Private Const m_strClassName As String = "CSpec"
    'Centralize all lock objects here...
    Private Shared m_objLock As Object = New Object

    ''' <summary>
    ''' Constructor call is a wrap
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New(modMain.CSPEC_CLASS_ID, "CSpec")

        Dim strFunctionName As String = "New"
        Dim strLogMessage As String = ""
        Dim strErrorMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        Try
            strLogMessage &= "("
            strLogMessage &= ")"
            strLogMessage &= " - "

            ' This gives "New() - ". The Finally logs it at logAll whether or not the Try failed,
            ' and blnExceptionCaught tells the two cases apart.
            strErrorMessage = String.Format("{0}{1}", strFunctionName, strLogMessage)
        Catch ex As Exception
            blnExceptionCaught = True

            Call AllExceptionHandler(strFunctionName, strLogMessage, ex)
        Finally
            Call LogMessage(strFunctionName, strLogMessage, strErrorMessage, LoggingLevelEnum.logAll, blnExceptionCaught)
        End Try
    End Sub
    ''' <summary>
    ''' Constructor call is a wrap
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal strLoggingName As String)
        MyBase.New(modMain.CSPEC_CLASS_ID, "CSpec", strLoggingName)

        Dim strFunctionName As String = "New"
        Dim strLogMessage As String = ""
        Dim strErrorMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        Try

            strLogMessage &= "("
            ' A Nothing logging name formats as empty text, giving "(strLoggingName ) - ".
            strLogMessage &= String.Format("strLoggingName {0}", strLoggingName)
            strLogMessage &= ")"
            strLogMessage &= " - "

            strErrorMessage = String.Format("{0}{1}", strFunctionName, strLogMessage)
        Catch ex As Exception
            blnExceptionCaught = True

            Call AllExceptionHandler(strFunctionName, strLogMessage, ex)
        Finally
            Call LogMessage(strFunctionName, strLogMessage, strErrorMessage, LoggingLevelEnum.logAll, blnExceptionCaught)
        End Try
    End Sub
#Region "- GetInterfaceVersion -"
    ''' <summary> 
    ''' Return version of dependency files.
    ''' </summary> 
    ''' <returns></returns> 
    ''' <remarks></remarks> 
    Public Function GetInterfaceVersion() As String
        Dim strLogMessage As String = ""
        Dim strFunctionName As String = "GetInterfaceVersion"
        Dim strErrorMessage As String = ""
        Dim blnExceptionCaught As Boolean = False
        Dim strVersion As String = ""
        Try
            'Syncronous if Async API needed...
            SyncLock m_objLock
                strLogMessage &= "("
                strLogMessage &= ")"
                strLogMessage &= " - "

                strErrorMessage = String.Format("{0}{1}", strFunctionName, strLogMessage)

                'Call DLL to get data...
                Dim myVersion As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                strVersion = String.Format("{0}.{1}.{2}.{3}", myVersion.Major.ToString, myVersion.Minor.ToString, myVersion.Build.ToString, myVersion.Revision.ToString)

                ' Returning from inside SyncLock releases the lock, and the Finally still runs
                ' afterwards, so strVersion is already set when it is logged.
                Return strVersion
            End SyncLock

        Catch ex As Exception
            blnExceptionCaught = True

            Call AllExceptionHandler(strFunctionName, strLogMessage, ex)
        Finally
            strErrorMessage = strLogMessage & String.Format("Return {0}", strVersion)
            Call LogMessage(strFunctionName, strLogMessage, strErrorMessage, LoggingLevelEnum.logGet, blnExceptionCaught)
        End Try
    End Function
#End Region
End Class
End Namespace
