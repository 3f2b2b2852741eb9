Imports Lorvelio.CGDATAPI.Enumerations
Imports Lorvelio.DataApi


Namespace DataAPI

    ''' <summary>
    ''' Every public reader follows the same pattern. It builds an enter text, calls the controller
    ''' API with m_nSubSystem, and passes the return code to CheckErrorCode before converting. It
    ''' then logs in Finally, and any exception raised inside Try goes to AllExceptionHandler.
    ''' </summary>
    Public Class CAxis
        Inherits CBase

#Region " Constructor "

        Public Sub New()
            MyBase.New(modMain.CAXIS_CLASS_ID, "CAxis")

            ' Both subsystem fields come from the same value. m_nSubSystem is sent with every
            ' controller call, while m_intCurrentSubSystem only names the subsystem in log and
            ' error text. Changing one without the other makes the logs name a subsystem that was
            ' not the one queried.
            m_intCurrentSubSystem = SubSystemEnum.NC_AL
            m_nSubSystem = CShort(GetSubSystem(SubSystemEnum.NC_AL))
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Returns the proper style based on the DataUnit selected.
        ''' </summary>
        ''' <returns>The style to use, based on the DataUnit.</returns>
        ''' <remarks></remarks>
        Private Function GetStyleForCurrentDataUnit() As Short

            ' A data unit of 0 gives 3; every other value, including any undefined one, gives 6.
            If m_intDataUnit = 0 Then
                Return 3
            Else
                Return 6
            End If

        End Function

        ''' <summary>
        ''' Gets the current axis coordinate system.
        ''' </summary>
        ''' <returns>The current axis coordinate system.</returns>
        ''' <remarks></remarks>
        Private Function GetCurrentAxisCoordinate() As AxisCoordinateEnum

            'Data lock
            SyncLock m_objBaseLock
                Dim nRet As Short
                Dim nValue As SByte
                Dim enAxisCoordinate As AxisCoordinateEnum
                Dim strError As String
                Dim bHasThrownException As Boolean

                Dim strEnter As String = ""
                Dim strReturn As String = ""

                Dim strErrMsg As String = ""
                Dim strMethodName As String = "GetCurrentAxisCoordinate"

                nValue = 0

                ' strErrMsg is built before the API call, so CheckErrorCode and ThrowNE both
                ' receive the method name and enter text as context.
                Try
                    ' Add the method enter message to the log.
                    strEnter &= "("
                    strEnter &= ")"
                    ' Enum.GetName gives Nothing if m_intCurrentSubSystem is not a SubSystemEnum
                    ' member, and String.Format then writes an empty name instead of throwing.
                    strEnter = strEnter & " - " & String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strErrMsg = String.Format("{0}{1}", strMethodName, strEnter)

                    ' Get the DRO list format data.
                    nRet = m_objApi.GetByte(AXIS_COORDINATE_MAJOR_INDEX, 0, 0, nValue, m_nSubSystem)

                    ' Check for errors.
                    CheckErrorCode(nRet, strErrMsg)

                    ' Convert the value to AxisCoordinateEnum.
                    If nValue = 0 Then
                        ' Only raw values 0 and 1 are mapped; any other value goes to ThrowNE.
                        ' Because that call sits inside the Try, whatever it throws reaches the
                        ' Catch below and passes through AllExceptionHandler.
                        enAxisCoordinate = AxisCoordinateEnum.WorkCoordinate
                    ElseIf nValue = 1 Then
                        enAxisCoordinate = AxisCoordinateEnum.Wheel_Coordinate
                    Else
                        strError = String.Format("Invalid axis coordinate system value: {0}", nValue)
                        ThrowNE(strErrMsg, strError)
                    End If

                Catch ex As Exception
                    ' Set the exception flag so the leaving message knows we're exiting on an exception.
                    bHasThrownException = True

                    ' Handle unexpected exceptions and throw framework exceptions.
                    AllExceptionHandler(strMethodName, strEnter, ex)
                Finally
                    ' Add the method leave message to the log.
                    strReturn &= String.Format("Return: {0} ", enAxisCoordinate)
                    ' This runs after the Catch block too, so the leave entry is written even when
                    ' AllExceptionHandler throws. bHasThrownException marks that entry as an
                    ' exception exit, and the value logged then is the enum's zero value.
                    LogMessage(strMethodName, strEnter, strReturn, LoggingLevelEnum.logGet, bHasThrownException)
                End Try

                ' If AllExceptionHandler returns instead of throwing, the caller gets the zero
                ' value of AxisCoordinateEnum rather than an error.
                Return enAxisCoordinate

            End SyncLock

        End Function
        ''' <summary>
        ''' Gets Actual Feedrate
        ''' </summary>
        ''' <param name="enAxisIndex">Axis Index</param>
        ''' <returns>Actual Feedrate</returns>
        Public Function GetActualFeedrate(ByVal enAxisIndex As AxisIndexEnum) As Double

            'Data lock
            SyncLock m_objBaseLock
                Dim nRet As Short
                Dim strReturn As String
                Dim dblValue As Double
                Dim nRead As Short
                Dim sAxisIndex As Short

                Dim strEnter As String = ""
                Dim strLeave As String = ""
                Dim strError As String = ""
                Dim strMethodName As String = "GetActualFeedrate"
                Dim bHasThrownException As Boolean

                'Initialize process flags
                sAxisIndex = CShort(enAxisIndex)
                ' Stays 0.0 if the read or the conversion fails. That is the value the Finally
                ' logs and, if AllExceptionHandler returns, the value the caller receives.
                dblValue = 0.0
                nRead = 3
                strReturn = ""

                Try
                    'Method Enter Message
                    strEnter = "("
                    strEnter = strEnter & String.Format("enAxisIndex {0}", enAxisIndex.ToString)
                    strEnter = strEnter & ") - "
                    strEnter = strEnter & String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    ' The read below uses item 3007, not the 3115 of the parameterless overload,
                    ' so the two overloads are not interchangeable. The result is rounded to 3
                    ' decimals with Math.Round's default half-to-even rule, e.g. 152.45678 becomes
                    ' 152.457.
                    strError = String.Format("{0}{1}", strMethodName, strEnter)

                    'Get Actual Feedrate
                    nRet = m_objApi.GetByString(AXIS_ACTUAL_FEED_RATE_MAJOR_INDEX, 0, sAxisIndex, nRead, strReturn, m_nSubSystem)

                    'Check for error return
                    CheckErrorCode(nRet, strError)

                    'Convert and round value to 3 decimals
                    dblValue = Math.Round(GetDoubleDataValue(strReturn, 0), 3)

                Catch ex As Exception
                    'Flag for exception thrown
                    bHasThrownException = True

                    'Log unhandled exceptions and throw Framework Exceptions
                    AllExceptionHandler(strMethodName, strEnter, ex)


                Finally
                    'Method Leaving Message
                    strLeave = String.Format("Return = {0}", dblValue)
                    LogMessage(strMethodName, strEnter, strLeave, LoggingLevelEnum.logGet, bHasThrownException)

                End Try

                'Return function value
                Return dblValue

            End SyncLock

        End Function


        ''' <summary>
        ''' Gets Command Feedrate
        ''' </summary>
        ''' <returns>Command Feedrate</returns>
        Public Function GetCommandFeedrate() As Double

            'Data lock
            SyncLock m_objBaseLock
                Dim nRet As Short
                Dim dblValue As Double
                Dim nRead As Short
                Dim strReturn As String

                Dim strEnter As String = ""
                Dim strLeave As String = ""
                Dim strError As String = ""
                Dim strMethodName As String = "GetCommandFeedrate"
                Dim bHasThrownException As Boolean

                'Initialize process flags
                dblValue = 0.0
                nRead = 3
                strReturn = ""

                Try
                    'Method Enter Message
                    strEnter = "("
                    strEnter = strEnter & ")"
                    strEnter = strEnter & " - "
                    strEnter = strEnter & String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    ' Unlike both actual-feedrate reads, this value is returned without rounding.
                    strError = String.Format("{0}{1}", strMethodName, strEnter)

                    'Get Command Feedrate
                    nRet = m_objApi.GetByString(AXIS_COMMAND_FEED_RATE_MAJOR_INDEX, 0, 0, nRead, strReturn, m_nSubSystem)

                    'Check for error return
                    CheckErrorCode(nRet, strError)

                    'Convert value
                    dblValue = GetDoubleDataValue(strReturn, 0)

                Catch ex As Exception
                    'Flag for exception thrown
                    bHasThrownException = True

                    'Log unhandled exceptions and throw Framework Exceptions
                    AllExceptionHandler(strMethodName, strEnter, ex)


                Finally
                    'Method Leaving Message
                    strLeave = String.Format("Return = {0}", dblValue)
                    LogMessage(strMethodName, strEnter, strLeave, LoggingLevelEnum.logGet, bHasThrownException)

                End Try

                'Return function value
                Return dblValue

            End SyncLock

        End Function

        ''' <summary>
        ''' Gets Actual Feedrate
        ''' </summary>
        ''' <returns>Actual Feedrate</returns>
        Public Function GetActualFeedrate() As Double

            'Data lock
            SyncLock m_objBaseLock
                Dim nRet As Short
                Dim dblValue As Double
                Dim nRead As Short
                Dim strReturn As String

                Dim strEnter As String = ""
                Dim strLeave As String = ""
                Dim strError As String = ""
                Dim strMethodName As String = "GetActualFeedrate"
                Dim bHasThrownException As Boolean

                'Initialize process flags
                strReturn = ""
                dblValue = 0.0
                nRead = 3

                Try
                    'Method Enter Message
                    strEnter = "("
                    strEnter = strEnter & ")"
                    strEnter = strEnter & " - "
                    strEnter = strEnter & String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    ' Rounded to 3 decimals like the axis overload, but read from item 3115 rather
                    ' than 3007.
                    strError = String.Format("{0}{1}", strMethodName, strEnter)

                    'Get Actual Feedrate
                    nRet = m_objApi.GetByString(AXIS_ACTUAL_PATH_FEED_RATE_MAJOR_INDEX, 0, 0, nRead, strReturn, m_nSubSystem)

                    'Check for error return
                    CheckErrorCode(nRet, strError)

                    'Convert and round value to 3 decimals
                    dblValue = Math.Round(GetDoubleDataValue(strReturn, 0), 3)

                Catch ex As Exception
                    'Flag for exception thrown
                    bHasThrownException = True

                    'Log unhandled exceptions and throw Framework Exceptions
                    AllExceptionHandler(strMethodName, strEnter, ex)


                Finally
                    'Method Leaving Message
                    strLeave = String.Format("Return = {0}", dblValue)
                    LogMessage(strMethodName, strEnter, strLeave, LoggingLevelEnum.logGet, bHasThrownException)

                End Try

                'Return function value
                Return dblValue

            End SyncLock

        End Function

        ''' <summary>
        ''' Gets the current feedrate type.
        ''' </summary>
        ''' <returns>The current feedrate type.</returns>
        ''' <remarks></remarks>
        Public Function GetFeedrateType() As FeedrateTypeEnum

            'Data lock
            SyncLock m_objBaseLock
                Dim nRet As Short
                Dim strReturn As String
                Dim enFeedRate As FeedrateTypeEnum
                Dim strError As String = ""
                Dim bHasThrownException As Boolean

                Dim strEnter As String = ""
                Dim strLeave As String = ""
                Dim strErrMsg As String = ""
                Dim strMethodName As String = "GetFeedrateType"

                strReturn = ""

                Try
                    ' Add the method enter message to the log.
                    strEnter &= "("
                    strEnter &= ")"
                    strEnter = strEnter & " - " & String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    ' Unlike the other string reads, this one passes 0 as the read count. The
                    ' reply is upper-cased before comparison, so "fr" or "Fm" also match, but
                    ' surrounding spaces or any other text go to ThrowNE. If the call leaves
                    ' strReturn as Nothing, ToUpper raises NullReferenceException, which the Catch
                    ' handles like any other failure.
                    strErrMsg = String.Format("{0}{1}", strMethodName, strEnter)

                    ' Get the feedrate type.
                    nRet = m_objApi.GetByString(AXIS_FEED_RATE_TYPE_MAJOR_INDEX, 0, 0, 0, strReturn, m_nSubSystem)

                    ' Check for errors.
                    CheckErrorCode(nRet, strErrMsg)

                    ' Convert the value to FeedrateTypeEnum.
                    If strReturn.ToUpper = "FR" Then
                        enFeedRate = FeedrateTypeEnum.PerRevolution
                    ElseIf strReturn.ToUpper = "FM" Then
                        enFeedRate = FeedrateTypeEnum.PerMinute
                    Else
                        strError = String.Format("Invalid feedrate type value: {0}", strReturn)
                        ThrowNE(strErrMsg, strError)
                    End If

                Catch ex As Exception
                    ' Set the exception flag so the leaving message knows we're exiting on an exception.
                    bHasThrownException = True

                    ' Handle unexpected exceptions and throw framework exceptions.
                    AllExceptionHandler(strMethodName, strEnter, ex)
                Finally
                    ' Add the method leave message to the log.
                    strLeave &= String.Format("Return = {0}", enFeedRate)
                    LogMessage(strMethodName, strEnter, strLeave, LoggingLevelEnum.logGet, bHasThrownException)
                End Try

                ' If AllExceptionHandler returns instead of throwing, this is the zero value of
                ' FeedrateTypeEnum, not a type read from the controller.
                Return enFeedRate

            End SyncLock

        End Function

        ''' <summary>
        ''' Gets Feedrate Override Setting
        ''' </summary>
        ''' <returns>Feedrate Override setting</returns>
        Public Function GetFeedrateOverride() As Integer

            'Define values
            Dim strEnter As String = ""
            Dim strLeave As String = ""
            Dim strError As String = ""
            Dim strMethodName As String = "GetFeedrateOverride"
            Dim nRet As Short
            Dim strReturn As String
            Dim nValue As Integer
            Dim bHasThrownException As Boolean

            'Data lock
            SyncLock m_objBaseLock
                'Initialize process flags
                strReturn = ""
                ' The override is returned exactly as the controller reports it, with no range
                ' check. It stays 0 when the read fails and AllExceptionHandler returns.
                nValue = 0

                Try
                    'Method Enter Message
                    strEnter = "("
                    strEnter = strEnter & ")"
                    strEnter = strEnter & " - "
                    strEnter = strEnter & String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strError = String.Format("{0}{1}", strMethodName, strEnter)

                    'Get Feedrate Override setting
                    nRet = m_objApi.GetSInt(AXIS_FEED_RATE_OVERRIDE_MAJOR_INDEX, 0, 0, nValue, m_nSubSystem)

                    'Check for error return
                    CheckErrorCode(nRet, strError)

                Catch ex As Exception
                    'Flag for exception thrown
                    bHasThrownException = True

                    'Log unhandled exceptions and throw Framework Exceptions
                    AllExceptionHandler(strMethodName, strEnter, ex)


                Finally
                    'Method Leaving Message
                    strLeave = String.Format("Return: {0} ", nValue)
                    LogMessage(strMethodName, strEnter, strLeave, LoggingLevelEnum.logGet, bHasThrownException)

                End Try

                'Return function value
                Return nValue

            End SyncLock

        End Function


        ''' <summary>
        ''' Gets Actual Program Coordinate Position
        ''' </summary>
        ''' <param name="enAxisIndex">Axis Index</param>
        ''' <returns>Actual Program Coordinate Position</returns>
        Public Function GetActualPositionProgramCoord(ByVal enAxisIndex As AxisIndexEnum) As Double

            'Data lock()
            SyncLock m_objBaseLock
                Dim nRet As Short
                Dim strReturn As String
                Dim dblValue As Double
                Dim nRead As Short

                Dim strEnter As String = ""
                Dim strLeave As String = ""
                Dim strError As String = ""
                Dim strMethodName As String = "GetActualPositionProgramCoord"
                Dim nAxisIndex As Short
                Dim bHasThrownException As Boolean

                'Initialize process flags
                strReturn = ""
                ' The axis number goes in the third argument of the call, as in the other position
                ' reads. Positions are returned without rounding.
                nAxisIndex = CShort(enAxisIndex)
                dblValue = 0.0
                nRead = 3

                Try
                    'Method Enter Message
                    strEnter = "("
                    strEnter = strEnter & String.Format("enAxisIndex {0}", enAxisIndex.ToString)
                    strEnter = strEnter & ") - "
                    strEnter = strEnter & String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strError = String.Format("{0}{1}", strMethodName, strEnter)

                    'Get Actual Program Coordinate Position
                    nRet = m_objApi.GetByString(AXIS_POSITION_PROGRAM_COORDINATE_MAJOR_INDEX, 0, nAxisIndex, nRead, strReturn, m_nSubSystem)

                    'Check for errors
                    CheckErrorCode(nRet, strError)

                    'Convert return value
                    dblValue = GetDoubleDataValue(strReturn, 0)

                Catch ex As Exception
                    'Flag for exception thrown
                    bHasThrownException = True

                    'Log unhandled exceptions and throw Framework Exceptions
                    AllExceptionHandler(strMethodName, strEnter, ex)


                Finally
                    'Method Leaving Message
                    strLeave = String.Format("Return = {0}", dblValue)
                    LogMessage(strMethodName, strEnter, strLeave, LoggingLevelEnum.logGet, bHasThrownException)

                End Try

                'Return function value
                Return dblValue

            End SyncLock

        End Function


        ''' <summary>
        ''' Gets Actual Machine Coordinate Position
        ''' </summary>
        ''' <param name="enAxisIndex">Axis Index</param>
        ''' <returns>Actual Machine Coordinate Position</returns>
        Public Function GetActualPositionMachineCoord(ByVal enAxisIndex As AxisIndexEnum) As Double

            'Data lock()
            SyncLock m_objBaseLock
                Dim nRet As Short
                Dim strReturn As String
                Dim dblValue As Double
                Dim nRead As Short
                Dim nAxisIndex As Short

                Dim strEnter As String = ""
                Dim strLeave As String = ""
                Dim strError As String = ""
                Dim strMethodName As String = "GetActualPositionMachineCoord"
                Dim bHasThrownException As Boolean

                'Initialize process flags
                nAxisIndex = CShort(enAxisIndex)
                dblValue = 0.0
                nRead = 3
                strReturn = ""

                Try
                    'Method Enter Message
                    strEnter = "("
                    strEnter = strEnter & String.Format("enAxisIndex {0}", enAxisIndex.ToString)
                    strEnter = strEnter & ") - "
                    strEnter = strEnter & String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    ' Same call shape as the program-coordinate read, but with item 3004 instead
                    ' of 3002.
                    strError = String.Format("{0}{1}", strMethodName, strEnter)

                    'Get Actual Machine Coordinate Position
                    nRet = m_objApi.GetByString(AXIS_POSITION_MACHINE_COORDINATE_MAJOR_INDEX, 0, nAxisIndex, nRead, strReturn, m_nSubSystem)

                    'Check for errors
                    CheckErrorCode(nRet, strError)

                    'Convert return value
                    dblValue = GetDoubleDataValue(strReturn, 0)

                Catch ex As Exception
                    'Flag for exception thrown
                    bHasThrownException = True

                    'Log unhandled exceptions and throw Framework Exceptions
                    AllExceptionHandler(strMethodName, strEnter, ex)


                Finally
                    'Method Leaving Message
                    strLeave = String.Format("Return = {0}", dblValue)
                    LogMessage(strMethodName, strEnter, strLeave, LoggingLevelEnum.logGet, bHasThrownException)

                End Try

                'Return function value
                Return dblValue

            End SyncLock

        End Function


        ''' <summary>
        ''' Gets Axis Load
        ''' </summary>
        ''' <param name="enAxisIndex">Axis index</param>
        ''' <returns>Axis Load</returns>
        Public Function GetAxisLoad(ByVal enAxisIndex As AxisIndexEnum) As Double

            'Data lock()
            SyncLock m_objBaseLock
                Dim nRet As Short
                Dim strReturn As String
                Dim dblValue As Double
                Dim nAxisIndex As Integer
                Dim nIdentifier As Integer

                Dim strEnter As String = ""
                Dim strLeave As String = ""
                Dim strError As String = ""
                Dim strMethodName As String = "GetAxisLoad"
                Dim bHasThrownException As Boolean

                'Initialize process flags
                strReturn = ""
                dblValue = 0.0
                nAxisIndex = CInt(enAxisIndex)

                Try
                    'Method Enter Message
                    strEnter = "("
                    strEnter = strEnter & String.Format("enAxisIndex {0}", enAxisIndex.ToString)
                    strEnter = strEnter & ") - "
                    strEnter = strEnter & String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    ' The reply is converted with CDbl directly rather than through
                    ' GetDoubleDataValue, so it must be a plain number in the current culture's
                    ' format. An empty or non-numeric reply raises InvalidCastException, which the
                    ' Catch handles like a controller error. This call passes the identifier from
                    ' GetAxisLoadAxisIndex as the second argument with 0 in the axis slot, the
                    ' reverse of the position reads, and the read count is the literal 23.
                    strError = String.Format("{0}{1}", strMethodName, strEnter)

                    'Conert 0-based axis index to 1-based axis index
                    nIdentifier = GetAxisLoadAxisIndex(nAxisIndex)

                    'Get Axis Load
                    nRet = m_objApi.GetByString(AXIS_LOAD_MAJOR_INDEX, nIdentifier, 0, 23, strReturn, m_nSubSystem)

                    'Check for errors
                    CheckErrorCode(nRet, strError)

                    'Convert return value
                    dblValue = CDbl(strReturn)

                Catch ex As Exception
                    'Flag for exception thrown
                    bHasThrownException = True

                    'Log unhandled exceptions and throw Framework Exceptions
                    AllExceptionHandler(strMethodName, strEnter, ex)


                Finally
                    'Method Leaving Message
                    strLeave = String.Format("Return: {0} ", dblValue)
                    LogMessage(strMethodName, strEnter, strLeave, LoggingLevelEnum.logGet, bHasThrownException)

                End Try

                'Return function value
                Return dblValue

            End SyncLock

        End Function
        ''' <summary>
        ''' Gets Actual Wheel Coordinate Position
        ''' </summary>
        ''' <param name="enAxisIndex">Axis Index</param>
        ''' <returns>Actual Wheel Coordinate Position</returns>
        Public Function GetActualPositionWheelCoord(ByVal enAxisIndex As WheelAxisIndexEnum) As Double

            'Data lock()
            SyncLock m_objBaseLock
                Dim nRet As Short
                Dim strReturn As String
                Dim dblValue As Double
                Dim nRead As Short
                Dim nAxisIndex As Short

                Dim strEnter As String = ""
                Dim strLeave As String = ""
                Dim strError As String = ""
                Dim strMethodName As String = "GetActualPositionWheelCoord"
                Dim bHasThrownException As Boolean

                'Initialize process flags
                nAxisIndex = CShort(enAxisIndex)
                dblValue = 0.0
                nRead = 3
                strReturn = ""

                Try
                    'Method Enter Message
                    strEnter = "("
                    strEnter = strEnter & String.Format("enAxisIndex {0}", enAxisIndex.ToString)
                    strEnter = strEnter & ") - "
                    strEnter = strEnter & String.Format("Subsystem {0}", [Enum].GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
                    strError = String.Format("{0}{1}", strMethodName, strEnter)

                    'Get Actual Wheel Coordinate Position
                    nRet = m_objApi.GetByString(WHEEL_ACTUAL_POSITION_WHEEL_COORDINATE_MAJOR_INDEX, 0, nAxisIndex, nRead, strReturn, m_nSubSystem)

                    'Check for errors
                    CheckErrorCode(nRet, strError)

                    'Convert return value
                    dblValue = GetDoubleDataValue(strReturn, 0)

                Catch ex As Exception
                    'Flag for exception thrown
                    bHasThrownException = True

                    'Log unhandled exceptions and throw Framework Exceptions
                    AllExceptionHandler(strMethodName, strEnter, ex)


                Finally
                    'Method Leaving Message
                    strLeave = String.Format("Return = {0}", dblValue)
                    LogMessage(strMethodName, strEnter, strLeave, LoggingLevelEnum.logGet, bHasThrownException)

                End Try

                'Return function value
                Return dblValue

            End SyncLock

        End Function

        ''' <summary>
        ''' Sets the DataUnit (metric or inch).
        ''' </summary>
        ''' <param name="enValue">The new DataUnit.</param>
        ''' <remarks></remarks>
        Public Sub SetDataUnit(ByVal enValue As DataUnitEnum)

            Dim strError As String
            Dim bHasThrownException As Boolean

            Dim strEnter As String = ""
            ' strLeave is never filled, so the leave entry for this setter carries no value. It is
            ' logged at logSet level rather than logGet.
            Dim strLeave As String = ""
            Dim strErrMsg As String = ""
            Dim strMethodName As String = "SetDataUnit"

            Dim nValue As Integer = enValue

            SyncLock m_objBaseLock
                Try
                    ' Add the method enter message to the log.
                    strEnter = "("
                    ' Enum.GetName returns Nothing for a value that is not a defined DataUnitEnum
                    ' member. Such a value logs an empty name instead of failing here and is left
                    ' for SetUnit to reject.
                    strEnter = strEnter & String.Format("enValue {0}", [Enum].GetName(GetType(DataUnitEnum), nValue))
                    strEnter = strEnter & ") - "
                    strErrMsg = String.Format("{0}{1}", strMethodName, strEnter)

                    ' Set the DataUnit.
                    If Not SetUnit(enValue) Then
                        ' A False result from SetUnit becomes ThrowNE, and the Catch then passes
                        ' that to AllExceptionHandler like any other failure.
                        strError = String.Format("{0}", "Invalid data unit")
                        ThrowNE(strErrMsg, strError)
                    End If

                Catch ex As Exception
                    ' Set the exception flag so the leaving message knows we're exiting on an exception.
                    bHasThrownException = True

                    ' Handle unexpected exceptions and throw framework exceptions.
                    AllExceptionHandler(strMethodName, strEnter, ex)
                Finally
                    ' Add the method leave message to the log.
                    LogMessage(strMethodName, strEnter, strLeave, LoggingLevelEnum.logSet, bHasThrownException)
                End Try
            End SyncLock

        End Sub

#End Region

    End Class

End Namespace
