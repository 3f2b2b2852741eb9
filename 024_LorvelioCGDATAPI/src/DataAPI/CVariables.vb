' Reads and writes the controller's common variables as floating-point values through the base
' class's m_objApi. Each public method holds m_objBaseLock for its whole body, builds an
' entry-parameter string for the log, calls one float API function under
' COMMON_VARIABLE_VALUE_MAJOR_INDEX with the 1-based variable index sent minus one, passes the
' result code to CheckErrorCode, and logs the outcome in Finally. The count reported by
' GetCommonVariableCount is the limit that GetCommonVariableValues checks range sizes against.
Imports System.Threading

Namespace DataAPI

Public Class CVariables
    Inherits CBase

    ''' <summary>
    ''' Targets the OSP subsystem, as CTools does: m_intCurrentSubSystem names it in log text and
    ''' m_nSubSystem is what the API calls pass.
    ''' </summary>
    Sub New()
        MyBase.New(CVARIABLES_CLASS_ID, "CVariables")
        Me.m_intCurrentSubSystem = Enumerations.SubSystemEnum.OSP
        Me.m_nSubSystem = GetSubSystem(Enumerations.SubSystemEnum.OSP)
    End Sub

#Region "Common variables"

    ''' <summary>
    ''' Returns m_intMaxCommonVarialbeCount from the base class without asking the controller; the
    ''' Try only builds the log text, and the value is logged and returned after it.
    ''' </summary>
    Public Function GetCommonVariableCount() As Integer
        SyncLock (m_objBaseLock)

            Dim sEntryParams As String = ""
            Dim sFxName As String = ""
            Dim sTemp As String = ""
            Dim sFunctionName As String = "GetCommonVariableCount"
            Dim bError As Boolean = False

            Try
                sEntryParams &= "("
                sEntryParams &= ")"
                sEntryParams &= " - "
                sEntryParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(Enumerations.SubSystemEnum), _
                                               Me.m_intCurrentSubSystem))

                sFxName = String.Format("{0}{1}", sFunctionName, sEntryParams)

            Catch ex As Exception
                bError = True
                AllExceptionHandler(sFunctionName, sEntryParams, ex)
            Finally
                sTemp &= String.Format("Return = {0}", m_intMaxCommonVarialbeCount)
                LogMessage(sFunctionName, sEntryParams, sTemp, Enumerations.LoggingLevelEnum.logGet, bError)
            End Try

            Return m_intMaxCommonVarialbeCount

        End SyncLock
    End Function

    ''' <summary>
    ''' Reads one variable: intIndex 1 is sent as minor index 0. The method returns dblValue as it
    ''' stands after GetFloat, which is 0.0 if the call throws before setting it and
    ''' AllExceptionHandler returns.
    ''' </summary>
    Public Function GetCommonVariableValue(ByVal intIndex As Integer) As Double

        SyncLock (m_objBaseLock)

            Dim sEntryParams As String = ""
            Dim sFxName As String = ""
            Dim sTemp As String = ""
            Dim sErrorDesc As String = ""
            Dim nError As Short = 0
            Dim sFunctionName As String = "GetCommonVariableValue"
            Dim bError As Boolean = False
            Dim dblValue As Double = 0.0

            Try
                sEntryParams &= "("
                sEntryParams &= String.Format("intIndex {0}", intIndex.ToString)
                sEntryParams &= ")"
                sEntryParams &= " - "
                sEntryParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(Enumerations.SubSystemEnum), Me.m_intCurrentSubSystem))

                sFxName = String.Format("{0}{1}", sFunctionName, sEntryParams)

                nError = m_objApi.GetFloat(COMMON_VARIABLE_VALUE_MAJOR_INDEX, CShort(intIndex - 1), 0, dblValue, m_nSubSystem)
                CheckErrorCode(nError, sFxName)

            Catch ex As Exception
                bError = True
                AllExceptionHandler(sFunctionName, sEntryParams, ex)
            Finally
                sTemp &= String.Format("Return = {0}", dblValue)
                LogMessage(sFunctionName, sEntryParams, sTemp, Enumerations.LoggingLevelEnum.logGet, bError)
            End Try

            Return dblValue

        End SyncLock
    End Function

    ''' <summary>
    ''' Reads a block of variables in one GetFloat call, sending both ends as 0-based minor indices.
    ''' For intFromIndex 5 and intToIndex 14 the count is 10, inside the limit, so minors 4 and 13
    ''' are sent. A count of zero or less (reversed ends) or above m_intMaxCommonVarialbeCount goes
    ''' to ThrowNE instead, and the result is then Nothing when AllExceptionHandler returns.
    ''' </summary>
    Public Function GetCommonVariableValues(ByVal intFromIndex As Integer, ByVal intToIndex As Integer) _
        As Double()

        SyncLock (m_objBaseLock)

            Dim sEntryParams As String = ""
            Dim sFxName As String = ""
            Dim sTemp As String = ""
            Dim sErrorDesc As String = ""
            Dim nError As Short = 0
            Dim sFunctionName As String = "GetCommonVariableValues"
            Dim bError As Boolean = False
            Dim aryValues As Double() = Nothing
            Dim nNumOfVars As Integer

            Try
                sEntryParams &= "("
                sEntryParams &= String.Format("intFromIndex {0}", intFromIndex.ToString)
                sEntryParams &= ", "
                sEntryParams &= String.Format("intToIndex {0}", intToIndex.ToString)
                sEntryParams &= ")"
                sEntryParams &= " - "
                sEntryParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(Enumerations.SubSystemEnum), Me.m_intCurrentSubSystem))

                sFxName = String.Format("{0}{1}", sFunctionName, sEntryParams)

                nNumOfVars = intToIndex - intFromIndex + 1
                ' Only the number of variables is compared with the maximum; the indices
                ' themselves are not checked here, and And evaluates both tests.
                If (nNumOfVars > 0) And (nNumOfVars <= m_intMaxCommonVarialbeCount) Then
                    nError = m_objApi.GetFloat(COMMON_VARIABLE_VALUE_MAJOR_INDEX, CShort(intFromIndex - 1), CShort(intToIndex - 1), 0, aryValues, _
                                               m_nSubSystem)
                    CheckErrorCode(nError, sFxName)
                Else
                    sErrorDesc = String.Format("Invalid variables index range: {0}", nNumOfVars.ToString)
                    ThrowNE(sFxName, sErrorDesc)
                End If

            Catch ex As Exception
                bError = True
                AllExceptionHandler(sFunctionName, sEntryParams, ex)
            Finally

                ' Logging writes one entry per value, and only when an array came back and the
                ' logging level is at least logData; otherwise a single "No Record" entry is
                ' written, even when values were read at a lower level.
                Dim sb As New System.Text.StringBuilder()
                Dim nTempCount As Integer = 0
                If Not (aryValues Is Nothing) And Me.GetLoggingLevel >= Enumerations.LoggingLevelEnum.logData Then
                    For Each nVal As Double In aryValues
                        nTempCount += 1
                        ' The logged index numbers positions in the returned array from 1, not
                        ' variable numbers, so three returned values are logged as Index 1 to
                        ' Index 3. The builder is cleared after each entry so each log line holds
                        ' one value.
                        sb.Append(String.Format("Index {0} = {1}", nTempCount, nVal.ToString))
                        sTemp = sb.ToString
                        LogMessage(sFunctionName, sEntryParams, sTemp, Enumerations.LoggingLevelEnum.logGet, bError)
                        sb.Clear()
                    Next
                Else
                    sTemp = "No Record"
                    LogMessage(sFunctionName, sEntryParams, sTemp, Enumerations.LoggingLevelEnum.logGet, bError)
                End If

            End Try

            Return aryValues

        End SyncLock
    End Function

    ''' <summary>
    ''' Writes one variable with SetFloat; intIndex is 1-based and sent minus one, and CShort throws
    ''' OverflowException, handled by the Catch, when that result leaves the Short range. The value
    ''' is sent as given, without a range check.
    ''' </summary>
    Public Sub SetCommonVariableValue(ByVal intIndex As Integer, ByVal dblValue As Double)

        SyncLock (m_objBaseLock)

            Dim sEntryParams As String = ""
            Dim sFxName As String = ""
            Dim sTemp As String = ""
            Dim sErrorDesc As String = ""
            Dim nError As Short = 0
            Dim sFunctionName As String = "SetCommonVariableValue"
            Dim bError As Boolean = False

            Try
                sEntryParams &= "("
                sEntryParams &= String.Format("intIndex {0}", intIndex.ToString)
                sEntryParams &= ", "
                sEntryParams &= String.Format("dblValue {0}", dblValue.ToString)
                sEntryParams &= ")"
                sEntryParams &= " - "
                sEntryParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(Enumerations.SubSystemEnum), Me.m_intCurrentSubSystem))

                sFxName = String.Format("{0}{1}", sFunctionName, sEntryParams)

                nError = m_objApi.SetFloat(COMMON_VARIABLE_VALUE_MAJOR_INDEX, CShort(intIndex - 1), 0, dblValue, m_nSubSystem)
                CheckErrorCode(nError, sFxName)

            Catch ex As Exception
                bError = True
                AllExceptionHandler(sFunctionName, sEntryParams, ex)
            Finally
                LogMessage(sFunctionName, sEntryParams, sTemp, Enumerations.LoggingLevelEnum.logSet, bError)
            End Try

        End SyncLock
    End Sub


    ''' <summary>
    ''' Same as SetCommonVariableValue but calls AddFloat instead of SetFloat, with the same 0-based
    ''' index and value.
    ''' </summary>
    Public Sub AddCommonVariableValue(ByVal intIndex As Integer, ByVal dblValue As Double)

        SyncLock (m_objBaseLock)

            Dim sEntryParams As String = ""
            Dim sFxName As String = ""
            Dim sTemp As String = ""
            Dim sErrorDesc As String = ""
            Dim nError As Short = 0
            Dim sFunctionName As String = "AddCommonVariableValue"
            Dim bError As Boolean = False

            Try
                sEntryParams &= "("
                sEntryParams &= String.Format("intIndex {0}", intIndex.ToString)
                sEntryParams &= ", "
                sEntryParams &= String.Format("dblValue {0}", dblValue.ToString)
                sEntryParams &= ")"
                sEntryParams &= " - "
                sEntryParams &= String.Format("Subsystem {0}", [Enum].GetName(GetType(Enumerations.SubSystemEnum), Me.m_intCurrentSubSystem))

                sFxName = String.Format("{0}{1}", sFunctionName, sEntryParams)

                nError = m_objApi.AddFloat(COMMON_VARIABLE_VALUE_MAJOR_INDEX, CShort(intIndex - 1), 0, dblValue, m_nSubSystem)
                CheckErrorCode(nError, sFxName)

            Catch ex As Exception
                bError = True
                AllExceptionHandler(sFunctionName, sEntryParams, ex)
            Finally
                LogMessage(sFunctionName, sEntryParams, sTemp, Enumerations.LoggingLevelEnum.logSet, bError)
            End Try

        End SyncLock
    End Sub

#End Region

End Class

End Namespace
