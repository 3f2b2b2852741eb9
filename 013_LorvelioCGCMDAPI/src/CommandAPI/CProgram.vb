Imports Lorvelio.CGCMDAPI.Enumerations

Namespace CommandAPI
    Partial Public Class CProgram
        Inherits CBase

#Region "Variables"


        ''' <summary>
        ''' Passed with CPROGRAM_CLASS_ID to the base constructor, which runs before the Try block
        ''' below.
        ''' </summary>
        Private Const m_strClassName As String = "CProgram"
        ''' <summary>
        ''' The lock is Shared, so controller calls from every CProgram instance are serialized on
        ''' one object, not one lock per instance.
        ''' </summary>
        Shared m_objLock As Object = New Object

#End Region

#Region "Methods"

        Public Sub New()

            MyBase.New(CPROGRAM_CLASS_ID, m_strClassName)

            Dim strMethodName As String = ""
            Dim strLogMset As String = ""
            Dim strMainMessage As String = "New"
            Dim strErrorMessage As String = ""
            Dim intErrorNo As Int32 = 1000
            Dim strExternalMessage As String = ""
            Dim blnError As Boolean = False
            Try
                ' The three appends leave strLogMset as "() - ", an empty argument list followed
                ' by a separator, which is the text handed to the logging calls.
                strLogMset = strLogMset & "("
                strLogMset = strLogMset & ")"
                strLogMset = strLogMset & " - "
            Catch ex As Exception
                blnError = True
                AllExceptionHandler(strMainMessage, strLogMset, ex)
            Finally
                ' Runs whether or not the Try failed, at the logAll level, with blnError set to
                ' True only when the Catch ran.
                LogMessage(strMainMessage, strLogMset, strExternalMessage, LoggingLevelEnum.logAll, blnError)
            End Try
        End Sub

#End Region

    End Class
End Namespace
