' Switches the screen shown for one panel group. ChangeScreen turns a PanelGroupEnum value into a
' flag byte, passes it with the screen name to m_objCommand.ChangeDsp and sends the result to
' CheckErrorCode. The constructors only forward the class ID, the name "CViews" and an optional
' logging name to CBase, then log the call. One lock shared by all CViews instances serializes
' ChangeScreen, and each member logs in its Finally with a flag saying whether an exception was
' caught.
Imports Lorvelio.CMCMDAPI.General
Imports Lorvelio.CMCMDAPI.Enumerations

Namespace CommandAPI
Partial Public Class CViews
    Inherits CBase

    Private Const m_strClassName As String = "CViews"
    'Centralize all lock objects here...
    Private Shared m_objLock As Object = New Object

    ''' <summary>
    ''' Constructor call is a wrap
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The base constructor call comes first because Visual Basic requires MyBase.New to be the
        ' first statement of a constructor.
        MyBase.New(modMain.CVIEWS_CLASS_ID, "CViews")

        Dim strFunctionName As String = "New"
        Dim strLogMessage As String = ""
        Dim strErrorMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        Try
            strLogMessage &= "("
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
    ''' <summary>
    ''' Constructor call is a wrap
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal strLoggingName As String)
        MyBase.New(modMain.CVIEWS_CLASS_ID, "CViews", strLoggingName)

        Dim strFunctionName As String = "New"
        Dim strLogMessage As String = ""
        Dim strErrorMessage As String = ""
        Dim blnExceptionCaught As Boolean = False

        Try

            strLogMessage &= "("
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
#Region "- ChangeScreen -"
    ''' <summary>
    ''' Change to the specified screen in the specified panel group.
    ''' </summary>
    ''' <param name="enPanelGroup">Panel group which change to the specified screen</param>
    ''' <param name="strScreenName">Specify the screen name (in Japanese/English).</param>
    Public Sub ChangeScreen(ByVal enPanelGroup As PanelGroupEnum, ByVal strScreenName As String)
        Dim strInputOutputErrorMsg As String = ""
        Dim strLogMessage As String = ""
        Dim strFunctionName As String = "ChangeScreen"
        Dim strErrorMessage As String = ""
        Dim blnExceptionCaught As Boolean = False
        Dim intResult As Integer
        Dim bytMode As Byte
        Dim intMode As Integer

        Try
            'Syncronous if Async API needed...
            SyncLock m_objLock
                ' The panel group is logged as its integer value rather than its enum name.
                intMode = enPanelGroup

                strLogMessage &= "("
                strLogMessage &= String.Format("enPanelGroup {0}", intMode.ToString)
                strLogMessage &= ", "
                strLogMessage &= String.Format("strScreenName {0}", strScreenName)
                strLogMessage &= ")"
                strLogMessage &= " - "

                ' This is built before validation so the Finally has the call's input text to log
                ' even when the panel group is rejected. If an exception happens before this
                ' point, the text stays empty.
                strInputOutputErrorMsg = String.Format("{0}{1}", strFunctionName, strLogMessage)

                'Check parameters...
                Select Case enPanelGroup
                    Case PanelGroupEnum.MacManMode
                        bytMode = CByte(1)

                    Case PanelGroupEnum.ToolDataSettingMode
                        bytMode = CByte(2)

                    Case PanelGroupEnum.ZeroSetMode
                        bytMode = CByte(4)

                    Case PanelGroupEnum.ParameterMode
                        bytMode = CByte(8)

                    Case PanelGroupEnum.ProgramMode
                        bytMode = CByte(16)

                    Case PanelGroupEnum.OperationMode
                        bytMode = CByte(224)

                    Case Else
                        strErrorMessage = String.Format("Invalid Panel Group = {0}", enPanelGroup.ToString())
                        ' Any value outside the six listed cases, such as an integer cast to
                        ' PanelGroupEnum, goes to ThrowNE with both the call text and the reason.
                        ThrowNE(strInputOutputErrorMsg, strErrorMessage)
                End Select

                'Call DLL to get data...
                If strScreenName IsNot Nothing Then
                    ' Surrounding spaces are removed, so "  Tool Data " is sent as "Tool Data". A
                    ' Nothing name is sent as an empty string in the Else branch.
                    intResult = m_objCommand.ChangeDsp(bytMode, strScreenName.Trim)
                Else
                    intResult = m_objCommand.ChangeDsp(bytMode, "")
                End If

                'Return...
                If intResult <> 32 Then
                    ' Only a result other than 32 reaches CheckErrorCode, so 32 is never reported
                    ' as an error here, while 0 and every other value are checked.
                    Call CheckErrorCode(intResult, strInputOutputErrorMsg)
                End If
            End SyncLock

        Catch ex As Exception
            blnExceptionCaught = True

            Call AllExceptionHandler(strFunctionName, strLogMessage, ex)
        Finally
            ' Logs at logSet with the input text, whether the call succeeded or failed.
            Call LogMessage(strFunctionName, strLogMessage, strInputOutputErrorMsg, LoggingLevelEnum.logSet, blnExceptionCaught)
        End Try
    End Sub
#End Region
End Class
End Namespace
