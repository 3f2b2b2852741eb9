Imports Lorvelio.CMCMDAPI.Enumerations
Imports Lorvelio.CMCMDAPI.Constants
Imports Lorvelio.CMCMDAPI.Exceptions

Namespace CommandAPI

    ''' <summary>
    ''' ATC panel
    ''' </summary>
    ''' <remarks>
    ''' Class revision history
    ''' 
    ''' 2014/03/31  Initial release
    ''' 2014/10/24  Rename from CATC_Panel to CATCPanel to avoid COM Illegal name
    ''' 
    ''' </remarks>
    Public Class CATCPanel
        Inherits CBase
        ''' <summary>
        ''' Logging identifies this class by this name, together with CATCPANEL_CLASS_ID.
        ''' </summary>
        Const m_strClassName As String = "CATCPanel"
        ''' <summary>
        ''' This lock is separate from the one in CATC2. Panel calls do not serialize against ATC
        ''' tool calls.
        ''' </summary>
        Private Shared m_objLock As Object = New Object

        ''' <summary>
        ''' Constructor of the class
        ''' </summary>
        ''' <remarks>
        ''' 2014/04/25  Initial release
        ''' </remarks>
        Public Sub New()
            'Set up instance specific data for the logging function first
            MyBase.New(modMain.CATCPANEL_CLASS_ID, m_strClassName)

            'Initialise variables
            Dim blnError As Boolean = False
            Dim strMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strMethod As String = "New"
            Dim strStep As String = ""
            Dim strInstance As String = ""
            Try
                'Construct method parameters
                strMessage += "("
                strMessage += ")"
                strMessage += " - "

            Catch excError As System.Exception
                blnError = True
                AllExceptionHandler(strMethod, strMessage, excError)
            Finally
                LogMessage(strMethod, strMessage, strLogMessage,
                           LoggingLevelEnum.logAll, blnError)
            End Try
        End Sub

        ''' <summary>
        ''' Constructor of the class
        ''' </summary>
        ''' <param name="strLoggingName">Key to try and pick up the configuration
        ''' information.  Pass "" to use default everthing.</param>
        ''' <remarks>
        ''' 2014/04/04  Initial release
        ''' </remarks>
        Public Sub New(ByVal strLoggingName As String)
            'Set up instance specific data for the logging function first
            MyBase.New(modMain.CATCPANEL_CLASS_ID, m_strClassName, strLoggingName)

            'Initialise variables
            Dim blnError As Boolean = False
            Dim strMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strMethod As String = "New"
            Dim strStep As String = ""
            Dim lngErrCode As Integer = 1010
            Dim strInstance As String = ""

            Try
                'Construct method parameters
                strMessage += "("
                strMessage += String.Format("strLoggingName {0}", strLoggingName)
                strMessage += ")"
                strMessage += " - "

                strLogMessage = String.Format("{0}{1}", strMethod, strMessage)

            Catch excError As System.Exception
                blnError = True
                AllExceptionHandler(strMethod, strMessage, excError)
            Finally
                LogMessage(strMethod, strMessage, strLogMessage,
                           LoggingLevelEnum.logAll, blnError)
            End Try
        End Sub

        '******************************************************
        ' Method
        '******************************************************
        ''' <summary>
        ''' Sets the ATC pot cycle status to error clear
        ''' </summary>
        ''' <exception cref="CException">Could not find controller</exception>
        ''' <exception cref="ApiLevelException">Function is not supported</exception>
        ''' <exception cref="ApiException">Low level failed or internal error</exception>
        ''' <remarks>
        ''' 2014/04/29  Initial release
        ''' </remarks>
        Public Sub ClearError()
            ' The lock is taken outside Try here. A failure to take it reaches the caller without
            ' being logged by this method.
            SyncLock m_objLock
                'Initialise variables
                Dim blnError As Boolean = False
                Dim strMessage As String = ""
                Dim strLogMessage As String = ""
                Dim strMethod As String = "ClearError"
                Dim lngErrCode As Integer

                Try

                    'Construct method parameters
                    strMessage += "("
                    strMessage += ")"
                    strMessage += " - "

                    strLogMessage = String.Format("{0}{1}", strMethod, strMessage)

                    'Call low level layer
                    lngErrCode = m_objCommand.AtcpDspClr()

                    'Check error status 
                    CheckErrorCode(lngErrCode, strLogMessage)

                Catch excError As System.Exception
                    blnError = True
                    AllExceptionHandler(strMethod, strMessage, excError)
                Finally
                    LogMessage(strMethod, strMessage, strLogMessage, LoggingLevelEnum.logSet, blnError)
                End Try
            End SyncLock
        End Sub

        ''' <summary>
        ''' Sets the pot number (ATC index) for the manual pot operation
        ''' </summary>
        ''' <param name="intIndexPotNo">Pot number to be set for manual operation</param>
        ''' <exception cref="CException">Could not find controller</exception>
        ''' <exception cref="ApiLevelException">Function is not supported</exception>
        ''' <exception cref="CArgumentException">Invalid parameter (intIndexPotNo = 0)</exception>
        ''' <exception cref="ApiException">Low level failed or internal error</exception>
        ''' <remarks>
        ''' 2014/04/29  Initial release
        ''' </remarks>
        Public Sub SetIndexPotNo(ByVal intIndexPotNo As Integer)
            SyncLock m_objLock
                'Initialise variables
                Dim blnError As Boolean = False
                Dim strMessage As String = ""
                Dim strLogMessage As String = ""
                Dim strMethod As String = "SetIndexPotNo"
                Dim lngErrCode As Integer
                Dim strDescription As String = ""

                Try

                    'Construct method parameters
                    strMessage += "("
                    strMessage += String.Format("intIndexPotNo {0}", intIndexPotNo.ToString)
                    strMessage += ")"
                    strMessage += " - "

                    strLogMessage = String.Format("{0}{1}", strMethod, strMessage)

                    '----------
                    'Check error
                    '----------
                    If intIndexPotNo <= 0 Then
                        strDescription = String.Format("Invalid Pot number of CALL or STORAGE operation: intPotNo = {0}", intIndexPotNo)
                        ' This check goes through ThrowAE, whereas the pot checks in CATC2 go
                        ' through ThrowNE.
                        ThrowAE(strLogMessage, strDescription)
                    End If

                    'Call low level layer
                    lngErrCode = m_objCommand.AtcpPnidxSet(CType(intIndexPotNo, Short))

                    'Check error status 
                    CheckErrorCode(lngErrCode, strLogMessage)

                Catch excError As System.Exception
                    blnError = True
                    AllExceptionHandler(strMethod, strMessage, excError)
                Finally
                    LogMessage(strMethod, strMessage, strLogMessage, LoggingLevelEnum.logSet, blnError)
                End Try
            End SyncLock
        End Sub

        ''' <summary>
        ''' Searches for the tool in an ATC using the group and serial numbers
        ''' </summary>
        ''' <param name="intGroupNo">Group number of the registered tool</param>
        ''' <param name="intSerialNo">Serial number of the registered tool</param>
        ''' <returns>Pot number</returns>
        ''' <exception cref="CException">Could not find controller</exception>
        ''' <exception cref="ApiLevelException">Function is not supported</exception>
        ''' <exception cref="ApiException">Low level failed or internal error</exception>
        ''' <remarks>
        ''' 2014/04/29  Initial release
        ''' </remarks>
        Public Function SearchPotNo(ByVal intGroupNo As Integer,
                                    ByVal intSerialNo As Integer) As Integer
            SyncLock m_objLock
                'Initialise variables
                Dim blnError As Boolean = False
                Dim strMessage As String = ""
                Dim strLogMessage As String = ""
                Dim strMethod As String = "SearchPotNo"
                Dim lngReturnValue As Integer = 0

                Try

                    'Construct method parameters
                    strMessage += "("
                    strMessage += String.Format("intGroupNo {0}", intGroupNo.ToString)
                    strMessage += ", "
                    strMessage += String.Format("intSerialNo {0}", intSerialNo.ToString)
                    strMessage += ")"
                    strMessage += " - "

                    strLogMessage = String.Format("{0}{1}", strMethod, strMessage)

                    'Call low level layer
                    lngReturnValue = m_objCommand.TlidSrcPotNoGrSr(intGroupNo, intSerialNo)

                    ' Finally still runs after this Return and logs the value being returned.
                    Return lngReturnValue

                Catch excError As System.Exception
                    blnError = True
                    AllExceptionHandler(strMethod, strMessage, excError)
                Finally
                    ' This replaces the earlier log text with the parameters plus the result, for
                    ' example "(intGroupNo 10, intSerialNo 1) - Return 4". If the lookup throws,
                    ' this logs "Return 0".
                    strLogMessage = String.Format("{0}Return {1}",
                                                   strMessage, lngReturnValue.ToString)

                    LogMessage(strMethod, strMessage, strLogMessage, LoggingLevelEnum.logGet, blnError)
                End Try

            End SyncLock
        End Function

        ''' <summary>
        ''' Searches for the tool in an ATC using the tool name
        ''' </summary>
        ''' <param name="strToolName">Name of the tool</param>
        ''' <returns>Pot number</returns>
        ''' <exception cref="CException">Could not find controller</exception>
        ''' <exception cref="ApiLevelException">Function is not supported</exception>
        ''' <exception cref="ApiException">Low level failed or internal error</exception>
        ''' <remarks>
        ''' 2014/04/29  Initial release
        ''' </remarks>
        Public Function SearchPotNo(ByVal strToolName As String) As Integer
            SyncLock m_objLock
                'Initialise variables
                Dim blnError As Boolean = False
                Dim strMessage As String = ""
                Dim strLogMessage As String = ""
                Dim strMethod As String = "SearchPotNo"
                Dim lngReturnValue As Integer = 0

                Try

                    'Construct method parameters
                    strMessage += "("
                    ' A Nothing name prints as empty here instead of throwing, because
                    ' String.Format accepts Nothing.
                    strMessage += String.Format("strToolName {0}", strToolName)
                    strMessage += ")"
                    strMessage += " - "

                    strLogMessage = String.Format("{0}{1}", strMethod, strMessage)

                    'Call low level layer
                    lngReturnValue = m_objCommand.TlidSrcPotTlName(strToolName)

                    Return lngReturnValue

                Catch excError As System.Exception
                    blnError = True
                    AllExceptionHandler(strMethod, strMessage, excError)
                Finally
                    ' The same result logging as the group/serial overload. A lookup that throws
                    ' is logged as "Return 0".
                    strLogMessage = String.Format("{0}Return {1}",
                                                   strMessage, lngReturnValue.ToString)

                    LogMessage(strMethod, strMessage, strLogMessage, LoggingLevelEnum.logGet, blnError)
                End Try
            End SyncLock
        End Function

    End Class
End Namespace
