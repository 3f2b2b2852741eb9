Option Explicit On 
Imports Lorvelio.Interop.LCMDAPI
Imports System.ApplicationException
Imports Lorvelio.CLCMDAPI.Enumerations
Namespace CommandAPI
''' <summary>
''' Screen switching for the control. ChangeScreen calls from every instance are serialized through
''' one shared lock.
''' </summary>
Public Class CViews
    Inherits CBase

    ''' <summary>
    ''' Shared by all instances, so calls from different CViews objects also wait on each other. It
    ''' is created once, when the class is first used.
    ''' </summary>
    Private Shared m_objLock As Object = New Object
    ''' <summary>
    ''' Initializes a new instance of the <see cref="CViews"/> class.
    ''' </summary>
    Public Sub New()
        ' The class id "017" becomes the middle part of this class's error codes.
        MyBase.New(CVIEWS_CLASS_ID, "CViews")
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="CViews"/> class.
    ''' </summary>
    ''' <param name="strLoggingName">Name of the string logging.</param>
    Public Sub New(ByVal strLoggingName As String)
        MyBase.New(CVIEWS_CLASS_ID, "CViews", strLoggingName)
    End Sub

#Region "Method"
    '***************************************
    ' * [Method Name] ChangeScreen 
    ' * [Detail] Change Screen
    ' * [Argument] 
    ' * [out] None
    ' * [Return] None
    '***************************************
    ''' <summary>
    ''' Changes the screen.
    ''' </summary>
    ''' <param name="enPanelGroup">Name of the panel group.</param>
    ''' <param name="strScreenName">Name of the screen.</param>
    Public Sub ChangeScreen(ByVal enPanelGroup As PanelGroupEnum, ByVal strScreenName As String)
        Dim strMethodName As String = "ChangeScreen"
        Dim intFunctionId As Integer = 3000
        Dim strCode As String = ""
        Dim iPanelGroup As Integer
        Dim strAction As String = ""
        Dim strInputParam As String = ""
        Dim intReturnCode As Integer
        Dim blnExceptionFlag As Boolean = False
        Dim byPanelvalue As Byte

        Try
            ' Only one ChangeDsp call runs at a time across all instances.
            SyncLock m_objLock
                'Get integer value of PanelGroup
                iPanelGroup = enPanelGroup

                strInputParam += "("
                strInputParam += string.Format("enPanelGroup {0}", [Enum].GetName(GetType(PanelGroupEnum), iPanelGroup))
                strInputParam += ", "
                ' If strScreenName is Nothing, ToString throws here. The outer Catch then handles
                ' it, so ChangeDsp is not called.
                strInputParam += string.Format("strScreenName {0}", strScreenName.ToString)
                strInputParam += ") - "

                strAction = string.Format("change screen to group name {0}, screen name {1}", [Enum].GetName(GetType(PanelGroupEnum), iPanelGroup), strScreenName)

                'Convert PanelGroupEnum to Panel value
                Select Case enPanelGroup
                    Case PanelGroupEnum.OperationMode
                        byPanelvalue = &HE0
                    Case PanelGroupEnum.MacManMode
                        byPanelvalue = &H1
                    Case PanelGroupEnum.ParameterMode
                        byPanelvalue = &H8
                    Case PanelGroupEnum.ProgramMode
                        byPanelvalue = &H10
                    Case PanelGroupEnum.ToolDataSettingMode
                        byPanelvalue = &H2
                    Case PanelGroupEnum.ZeroSetMode
                        byPanelvalue = &H4
                    ' Reached only by an integer cast to PanelGroupEnum that matches no member.
                    ' The function id becomes 3001.
                    Case Else
                        strCode = string.Format("Invalid Panel Group = {0}", enPanelGroup.ToString())
                        ThrowNE(intFunctionId + 1, strAction, strCode)
                End Select

                'Call Error API
                intReturnCode = CType(m_objCommand, INCLCommand).ChangeDsp(byPanelvalue, strScreenName)
                ' 32 is the only return code treated as success. Any other code goes to
                ' CheckErrorCode with function id 3002.
                If intReturnCode <> 32 Then
                    CheckErrorCode(intReturnCode, intFunctionId + 2, strAction)
                End If

            End SyncLock

        Catch ex As Exception
            blnExceptionFlag = True
            AllExceptionHandler(strMethodName, strInputParam, ex, intFunctionId)
        Finally
            ' Runs on success and on failure alike. blnExceptionFlag tells the log which one
            ' happened.
            LogMessage(strMethodName, strInputParam, ApiLog.loggingRequestType.Request, blnExceptionFlag)
        End Try
    End Sub
#End Region

End Class
End Namespace
