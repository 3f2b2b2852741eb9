Option Strict On

Imports System.Text
Imports System.Threading
Imports Lorvelio.CGDATAPI.Enumerations

Namespace DataAPI.MacMan
''' <summary>
''' The class providing functions to get operation history
''' </summary>
''' <remarks>
''' Base class: CBase <br></br>
''' </remarks>
Public Class COperationHistory
    Inherits CBase

#Region "COperationHistory - Public Variables"

#End Region

#Region "COperationHistory - Public Procedures \ Functions"

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <remarks>
    ''' This procedure sets the information about a current instance of the class.<br></br>
    ''' </remarks>
    Public Sub New()
        ' Both fields point at NC_MACMAN, so every read in this class goes to that subsystem. The
        ' logs show its numeric value.
        MyBase.New(COPERATIONHISTORY_CLASS_ID, "COperationHistory")
        ' Default subsystem
        m_intCurrentSubSystem = NC_MACMAN
        m_nSubSystem = NC_MACMAN
    End Sub

    ''' <summary>
    ''' Get max count of operation history.
    ''' </summary>
    ''' <returns>
    ''' Max count of operation history<br></br>
    ''' </returns>
    ''' <remarks>
    ''' This function gets max count of operation history.<br></br>
    ''' </remarks>
    Public Function GetMaxCount() As Int32

        ' Enter Synchronization Region
        SyncLock m_objBaseLock
            Dim cRet As Short
            ' The count is read as a Short and widened to Int32 on return.
            Dim intOut As Short
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean

            ' Initialize variable
            strFunctionName = "GetMaxCount"
            intOut = 0
            bWasErrr = False

            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0} - ", m_intCurrentSubSystem)

                ' Set error message for check error code function
                strErrorMessage = strFunctionName & strFunctionParams

                ' Get maxcount
                cRet = m_objApi.GetSInt(MACMAN_OPERATION_HISTORY_MAX_RECORD_MAJOR_INDEX, 0, 0, intOut, m_nSubSystem)
                ' Unlike GetCount, this read does not call Update(16) first.
                CheckErrorCode(cRet, strErrorMessage)

            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                strLoggingMessage &= String.Format("Return: {0} ", intOut)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try

            Return (intOut)
        End SyncLock
    End Function

    ''' <summary>
    ''' Get current count of operation history.
    ''' </summary>
    ''' <returns>
    ''' Current count of operation history.<br></br>
    ''' </returns>
    ''' <remarks>
    ''' This function gets current count of operation history.<br></br>
    ''' </remarks>
    Public Function GetCount() As Int32

        ' Enter Synchronization Region
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim intOut As Short
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean

            ' Initialize variable
            strFunctionName = "GetCount"
            intOut = 0
            bWasErrr = False

            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0} - ", m_intCurrentSubSystem)

                ' Set error message for check error code function
                strErrorMessage = strFunctionName & strFunctionParams

                ' Update operation history
                cRet = m_objApi.Update(16, m_nSubSystem)
                ' Update(16) must run before the count is read, so the count reflects the current
                ' history.
                CheckErrorCode(cRet, strErrorMessage)

                ' Get current count
                cRet = m_objApi.GetSInt(MACMAN_OPERATION_HISTORY_MAX_RECORD_MAJOR_INDEX, 1, 0, intOut, m_nSubSystem)
                ' Reads the same item as GetMaxCount, with 1 instead of 0 as the second argument.
                CheckErrorCode(cRet, strErrorMessage)

            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                strLoggingMessage &= String.Format("Return: {0} ", intOut)
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try

            Return (intOut)
        End SyncLock
    End Function

    ''' <summary>
    ''' Get operation history by index.
    ''' </summary>
    ''' <param name="intIndex">index of operation history.</param>
    ''' <returns>
    ''' Operation history.<br></br>
    ''' </returns>
    ''' <remarks>
    ''' This function gets the operation history beloged to the given index.<br></br>
    ''' </remarks>
    Public Function GetOperationHistory(ByVal intIndex As Integer) As Lorvelio.CGDATAPI.DataAPI.MacMan.COperation

        ' Enter Synchronization Region
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim objRet As Lorvelio.CGDATAPI.DataAPI.MacMan.COperation
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean

            ' Initialize variable
            strFunctionName = "GetOperationHistory"
            ' objRet is created before Try and never set to Nothing, so the Nothing branch in
            ' Finally is not reached here. After a failure, the returned object keeps whatever
            ' fields were already filled.
            objRet = New COperation
            ' strOut is reused for all three reads. Each read overwrites it before its value is
            ' copied into objRet.
            Dim strOut As String = ""
            bWasErrr = False

            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= String.Format("intIndex {0}", intIndex.ToString)
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0} - ", m_intCurrentSubSystem)

                ' Set error message for check error code function
                strErrorMessage = strFunctionName & strFunctionParams

                ' Update operation history
                cRet = m_objApi.Update(16, m_nSubSystem)
                ' Callers pass a 1-based index, and the API receives intIndex - 1. For example,
                ' index 1 reads entry 0. CShort raises OverflowException when intIndex - 1 does
                ' not fit in a Short.
                CheckErrorCode(cRet, strErrorMessage)

                ' Get operation date
                cRet = m_objApi.GetByString(MACMAN_OPERATION_HISTORY_DATE_MAJOR_INDEX, CShort(intIndex - 1), 0, 0, strOut, m_nSubSystem)
                CheckErrorCode(cRet, strErrorMessage)
                objRet.Date = strOut

                ' Get operation time
                cRet = m_objApi.GetByString(MACMAN_OPERATION_HISTORY_TIME_MAJOR_INDEX, CShort(intIndex - 1), 0, 0, strOut, m_nSubSystem)
                CheckErrorCode(cRet, strErrorMessage)
                objRet.Time = strOut

                ' Get operation message
                cRet = m_objApi.GetByString(MACMAN_OPERATION_HISTORY_DATA_MAJOR_INDEX, CShort(intIndex - 1), 0, 0, strOut, m_nSubSystem)
                CheckErrorCode(cRet, strErrorMessage)
                objRet.Data = strOut

            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                If Not objRet Is Nothing Then
                    strLoggingMessage &= String.Format("Return Operation History Index {0} - ", intIndex.ToString)
                    strLoggingMessage &= String.Format("Date - {0}, ", objRet.Date)
                    strLoggingMessage &= String.Format("Time - {0}, ", objRet.Time)
                    strLoggingMessage &= String.Format("Data - {0}" & vbCrLf, objRet.Data)
                Else
                    strLoggingMessage &= String.Format("Return Operation History Index {0} - ", "Nothing")
                End If
                LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
            End Try

            Return (objRet)
        End SyncLock
    End Function

    ''' <summary>
    ''' Get collection of operation histories through given range of index.
    ''' </summary>
    ''' <param name="intFromIndex">from index.</param>
    ''' <param name="intToIndex">to index.</param>
    ''' <returns>
    ''' Collection of operation histories.<br></br>
    ''' </returns>
    ''' <remarks>
    ''' This function gets collection operation histories through given range of index.<br></br>
    ''' </remarks>
    Public Function GetOperationHistory(ByVal intFromIndex As Integer, ByVal intToIndex As Integer) As System.Collections.ArrayList

        ' Enter Synchronization Region
        SyncLock m_objBaseLock
            Dim cRet As Short
            Dim objRet As Lorvelio.CGDATAPI.DataAPI.MacMan.COperation
            Dim strErrorMessage As String = ""
            Dim strLogMessage As String = ""
            Dim strLoggingMessage As String = ""
            Dim strFunctionParams As String = ""
            Dim strFunctionName As String
            Dim bWasErrr As Boolean

            ' Initialize variable
            strFunctionName = "GetOperationHistory"
            objRet = New COperation
            Dim strOut As String = ""
            Dim objCol As New System.Collections.ArrayList
            bWasErrr = False

            Try
                ' Set function parameter to string
                strFunctionParams &= "("
                strFunctionParams &= String.Format("intFromIndex {0}", intFromIndex.ToString)
                strFunctionParams &= ", "
                strFunctionParams &= String.Format("intToIndex {0}", intToIndex.ToString)
                strFunctionParams &= ")"
                strFunctionParams &= " - "
                strFunctionParams &= String.Format("Subsystem {0} - ", m_intCurrentSubSystem)

                ' Set error message for check error code function
                strErrorMessage = strFunctionName & strFunctionParams

                ' Check index input
                Dim intCount As Int32 = GetCount()
                ' Inclusive range size. For example, from 3 to 7 gives 5 records.
                Dim intQuantity As Integer = intToIndex - intFromIndex + 1

                ' This check runs before the order check. When intToIndex is less than
                ' intFromIndex, intQuantity is zero or negative, so this check passes and the next
                ' one rejects the range.
                If (intQuantity > intCount) Then
                    ThrowNE(strErrorMessage, String.Format("Max records can be obtained is {0} ", intCount))
                End If

                If (intToIndex < intFromIndex) Then
                    ThrowNE(strErrorMessage, String.Format("Invalid from/to record index: FromIndex = {0}, ToIndex = {1}", intFromIndex, intToIndex))
                End If

                ' Both indexes are 1-based: at least 1 and at most the record count.
                If (intToIndex <= 0 Or intFromIndex <= 0 Or intToIndex > intCount) Then
                    ThrowNE(strErrorMessage, String.Format("Invalid from/to record index: FromIndex = {0}, ToIndex = {1}", intFromIndex, intToIndex))
                End If

                ' Update operation history
                cRet = m_objApi.Update(16, m_nSubSystem)
                ' The history is refreshed once more before the loop reads any records.
                CheckErrorCode(cRet, strErrorMessage)

                ' A new COperation is built for each index, so entries in the list never share an
                ' object. If a read fails partway, objCol still holds the records read so far and
                ' is returned as is.
                For idx As Integer = intFromIndex To intToIndex
                    ' Create new operation history.
                    objRet = New COperation

                    ' Get operation date
                    cRet = m_objApi.GetByString(MACMAN_OPERATION_HISTORY_DATE_MAJOR_INDEX, CShort(idx - 1), 0, 0, strOut, m_nSubSystem)
                    CheckErrorCode(cRet, strErrorMessage)
                    objRet.Date = strOut

                    ' Get operation time
                    cRet = m_objApi.GetByString(MACMAN_OPERATION_HISTORY_TIME_MAJOR_INDEX, CShort(idx - 1), 0, 0, strOut, m_nSubSystem)
                    CheckErrorCode(cRet, strErrorMessage)
                    objRet.Time = strOut

                    ' Get operation message
                    cRet = m_objApi.GetByString(MACMAN_OPERATION_HISTORY_DATA_MAJOR_INDEX, CShort(idx - 1), 0, 0, strOut, m_nSubSystem)
                    CheckErrorCode(cRet, strErrorMessage)
                    objRet.Data = strOut

                    ' Add to collection
                    objCol.Add(objRet)
                Next


            Catch ex As Exception
                bWasErrr = True
                ' error handling
                AllExceptionHandler(strFunctionName, strFunctionParams, ex)
            Finally
                ' The per-record log entries are built only when the logging level is at least
                ' logGet.
                If (Me.GetLoggingLevel >= Enumerations.LoggingLevelEnum.logGet) Then
                    If (objCol.Count > 0) Then
                        Dim msg As StringBuilder = New StringBuilder
                        Dim idx As Integer = 0
                        For Each x In objCol
                            Dim objItem As COperation = DirectCast(x, COperation)
                            ' The logged index is intFromIndex plus the position in the list. For
                            ' example, with intFromIndex 4, the third entry is logged as index 6.
                            msg.Append(String.Format("Return Operation History Index {0} - ", (intFromIndex + idx).ToString))
                            msg.Append(String.Format("Date - {0}, ", objItem.Date))
                            msg.Append(String.Format("Time - {0}, ", objItem.Time))
                            msg.Append(String.Format("Data - {0}" & vbCrLf, objItem.Data))
                            idx = idx + 1
                            strLoggingMessage = msg.ToString
                            LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
                            ' The builder is cleared so that each log entry holds exactly one
                            ' record.
                            msg.Clear()
                        Next
                    Else
                        strLoggingMessage = "No Record"
                        LogMessage(strFunctionName, strFunctionParams, strLoggingMessage, LoggingLevelEnum.logGet, bWasErrr)
                    End If

                End If
            End Try

            ' May be empty or partial if a check or a read failed.
            Return (objCol)
        End SyncLock
    End Function

#End Region

End Class
End Namespace ' Namespace Lorvelio.CGDATAPI.DataAPI.MacMan
