Option Strict On
Option Explicit On


Namespace CommandAPI

    ''' <summary>このクラスは、Spec情報の取得を操作します。</summary>
    Public Class CSpec
        Inherits CBase

        ' objLock is used to serialize threads so that only one command is execute at a time
        Private Shared m_objLock As Object = New Object()

        ''' <summary>
        ''' Sysytem Spec情報を取得するコマンド処理クラス<para>
        ''' 
        ''' </para>
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' CSpec's lock is separate from CSimulation's, so CSpec calls are serialized only
            ' against other CSpec instances.
            MyBase.New(CSPEC_CLASS_ID, "CSpec")
        End Sub

        ''' <summary>このメソッドは、制御種類を取得する。</summary>
        ''' <remarks></remarks>
        Public Shadows Function GetControlType() As Enumerations.ControlTypeEnum
            ' Shadows hides the CBase member of the same name. The base result is returned
            ' unchanged, so the control type is the same whichever type the caller uses.
            Return MyBase.GetControlType()
        End Function

        ''' <summary>
        ''' Sysytem Spec情報を取得するコマンド処理コンストラクタ<para>
        ''' 
        ''' </para>
        ''' </summary>
        ''' <param name="strLoggingName"></param><remarks></remarks>
        Public Sub New(ByVal strLoggingName As String)
            MyBase.New(CSPEC_CLASS_ID, "CSpec", strLoggingName)
        End Sub

#Region " Functions for executing commands "

        ''' <summary>このメソッドは、このアセンブリのインターフェースバージョンを取得します。</summary>
        ''' 
        ''' <remarks>このメソッドは、このアセンブリのインターフェースバージョンを取得します。<para>【機能説明】</para>
        ''' <para></para>
        ''' </remarks>
        Public Function GetInterfaceVersion() As String
            Dim strFunctionName As String = "GetInterfaceVersion"
            Dim lErrorCodeOffset As Integer = 1000
            Dim strAfterCommandExecution As String    ' The second part of the argument list
            Dim blnErrorOccured As Boolean = False

            Dim strCallingPartOfLogMessage As String    ' The calling part of the logging message
            ' This starts as "" rather than Nothing, because Finally calls ToString on it even
            ' when an exception happened before it was set.
            Dim strResultOfLogMessage As String = ""    ' The result part of the logging message

            Dim ver As Version

            Try

                SyncLock (m_objLock)

                    ' Constructing the first part of the log string
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & "("
                    strCallingPartOfLogMessage = strCallingPartOfLogMessage & ") - "

                    ' Constructing the second part of the log string
                    strAfterCommandExecution = String.Format("{0}", "get interface version")

                    ver = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version()
                    strResultOfLogMessage = String.Format("{0}.{1}.{2}.{3}", ver.Major.ToString, ver.Minor.ToString, ver.Build.ToString, ver.Revision.ToString)

                    ' Returning from inside SyncLock and Try still releases the lock and runs
                    ' Finally, which logs the returned text with LOG_METHOD_END. If
                    ' AllExceptionHandler returns without raising an exception, the function ends
                    ' without a Return and yields Nothing.
                    Return strResultOfLogMessage

                End SyncLock


            Catch oException As Exception

                blnErrorOccured = True
                AllExceptionHandler(strFunctionName, strCallingPartOfLogMessage, oException, lErrorCodeOffset)

            Finally

                ' Setting the result logging message
                strCallingPartOfLogMessage = strCallingPartOfLogMessage & String.Format("Return {0}", strResultOfLogMessage.ToString)

                LogMessage(strFunctionName, strCallingPartOfLogMessage, ApiLog.loggingRequestType.LOG_METHOD_END, blnErrorOccured)

            End Try

        End Function

#End Region


    End Class

End Namespace
