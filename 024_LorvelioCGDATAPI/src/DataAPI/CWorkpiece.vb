Option Strict Off
Option Explicit On
Imports System.Threading
Imports Lorvelio.CGDATAPI.Enumerations


#Region " CWorkpiece Class "

Namespace DataAPI

	''' <summary>
	''' Wraps the workpiece data calls of m_objApi for a single subsystem. Every public member
	''' follows the same order. It builds the log text, validates the input, converts units, calls
	''' the API, and turns a bad status into an exception through CheckErrorCode. Any exception goes
	''' to AllExceptionHandler, and the call is logged in Finally whether it succeeded or not.
	''' </summary>
	Public Class CWorkpiece : Inherits CBase

#Region " Private Member Variables "

		''' <summary>
		''' Style argument for BA_Axis. GetStyleForAxisIndexEnum is its only reader, and the value
		''' goes to the API unchanged.
		''' </summary>
		Private m_nRotaryAxisStyle As Short = 33
		''' <summary>
		''' Style argument for every axis other than BA_Axis. The work locator and master work calls
		''' pass the literal 3 instead of reading this field, so changing it here does not reach
		''' those calls.
		''' </summary>
		Private m_nLinearAxisStyle As Short = 3

#End Region

		''' <summary>
		''' CBase receives the class id and the name "CWorkpiece" before the subsystem fields are
		''' set, so the base class cannot see those fields during its own constructor.
		''' </summary>
		Public Sub New()
			MyBase.New(CWORKPIECE_CLASS_ID, "CWorkpiece")

			' m_intCurrentSubSystem is only read to print the subsystem name in the log text.
			' m_nSubSystem is the value every API call receives. Both are set from subsystem L
			' here and must be changed together, or the log will name a different subsystem from
			' the one the control is asked about.
			m_intCurrentSubSystem = SubSystemEnum.L
			m_nSubSystem = GetSubSystem(SubSystemEnum.L)
		End Sub

#Region " Get Methods "

		''' <summary>
		''' BA_Axis is the only axis given the rotary style. Every other member of AxisIndexEnum
		''' gets the linear style. The result is a boxed Short returned as Object, so each caller
		''' turns it back into a Short with CShort before the API call.
		''' </summary>
		Private Function GetStyleForAxisIndexEnum(ByVal enAxisIndex As AxisIndexEnum) As Object
			If enAxisIndex = AxisIndexEnum.BA_Axis Then
				Return m_nRotaryAxisStyle
			Else
				Return m_nLinearAxisStyle
			End If
		End Function

		''' <summary>
		''' This fucntion gets the zero offset.
		''' </summary>
		''' <param name="enAxisIndex">The axis index.</param>
		''' <returns>The zero offset.</returns>
		Public Function GetZeroOffset(ByVal enAxisIndex As AxisIndexEnum) As Double
			' The lock is held through the Finally logging and the Return, so the log entry is
			' written before the value leaves the method.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "GetZeroOffset"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				' The API takes the axis as a Short. The enum is narrowed once here and that copy
				' is passed to the call, while the enum itself is still used for the style lookup
				' and for parsing.
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim nAxisIndexType As Short
				' This stays 0.0 unless both the API call and GetDoubleDataValue succeed. It is
				' the value both logged and returned when anything before it throws.
				Dim dblZeroOffset As Double = 0.0#
				Dim strReadBuffer As String = ""

				' The zero offset is read through the _ZEROSHIFT_STD key. GetZeroShift uses
				' _ZEROSHIFT_USER with otherwise the same arguments, so the two getters differ
				' only in that key.
				Try
					strMsg = strMsg & "("
					' This getter and GetZeroShift log the enum member name. The other members of
					' the class log the numeric value of the axis or counter instead.
					strMsg = strMsg & String.Format("enAxisIndex {0}", enAxisIndex.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					' strMsg2 carries the routine name as a prefix and is the text given to
					' CheckErrorCode and ThrowNE. strMsg stays without the prefix because
					' LogMessage and AllExceptionHandler receive the routine name as a separate
					' argument. With BA_Axis, strMsg reads "(enAxisIndex BA_Axis) - Subsystem L"
					' and strMsg2 reads "GetZeroOffset(enAxisIndex BA_Axis) - Subsystem L".
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Set the AxisIndexType flag as the style flag from the enumeration to be used by the API call.
					nAxisIndexType = CShort(GetStyleForAxisIndexEnum(enAxisIndex))

					' Make the API call.
					nStatus = m_objApi.GetByString(UnitGenericKeyEnum._ZEROSHIFT_STD, UnitData1Enum._OFFSET, nenAxisIndex, nAxisIndexType, strReadBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)

					'Evaluate the output from the API call by parsing the string and returning a double data type
					dblZeroOffset = GetDoubleDataValue(strReadBuffer, enAxisIndex)

				Catch ex As Exception
					' blnException is read by LogMessage in the Finally block, so a failed read is
					' logged with the exception flag set. If AllExceptionHandler returns instead
					' of throwing, the method still reaches the Return below and hands back 0.0,
					' so a zero result may also mean the read failed.
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the return.
					strReturn = strReturn & String.Format("Return = {0}", dblZeroOffset)
					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logGet, blnException)
				End Try
				' Return the function data.
				Return (dblZeroOffset)
			End SyncLock
		End Function


		''' <summary>
		''' This fucntion gets the zero shift.
		''' </summary>
		''' <param name="enAxisIndex">The axis index.</param>
		''' <returns>The zero shift.</returns>
		Public Function GetZeroShift(ByVal enAxisIndex As AxisIndexEnum) As Double
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "GetZeroShift"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim nAxisIndexType As Short
				Dim dblZeroShift As Double = 0.0#
				Dim strReadBuffer As String = ""

				' Reads the _ZEROSHIFT_USER key. Axis style and parsing are the same as in
				' GetZeroOffset, and the strMsg and strMsg2 split is the same too.
				Try

					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", enAxisIndex.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Set the AxisIndexType flag as the style flag from the enumeration to be used by the API call.
					nAxisIndexType = CShort(GetStyleForAxisIndexEnum(enAxisIndex))

					' Make the API call.
					nStatus = m_objApi.GetByString(UnitGenericKeyEnum._ZEROSHIFT_USER, UnitData1Enum._OFFSET, nenAxisIndex, nAxisIndexType, strReadBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)

					'Evaluate the output from the API call by parsing the string and returning a double data type
					dblZeroShift = GetDoubleDataValue(strReadBuffer, enAxisIndex)
				Catch ex As Exception
					' Same failure rule as GetZeroOffset: 0.0 is returned if the handler does not
					' rethrow.
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the return.
					strReturn = strReturn & String.Format("Return = {0}", dblZeroShift)
					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logGet, blnException)
				End Try
				' Return the function data.
				Return (dblZeroShift)
			End SyncLock
		End Function

		''' <summary>
		''' This function gets the number of workpeices machined by the current program.
		''' </summary>
		''' <param name="enValue">The counter to get back.</param>
		''' <returns>The number of workpieces completed with the current program.</returns>
		Public Function GetWorkpieceCounter(ByVal enValue As WorkpieceCounterEnum) As Integer
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "GetWorkpieceCounter"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False

				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				' The counter selector is widened to Integer for the range check. It is then
				' narrowed back to a Short as the second argument of GetInt, and that argument
				' decides which counter the control reports.
				Dim nValue As Integer = CInt(enValue)
				' A rejected selector or a failed call leaves this at 0, and 0 is what gets logged
				' and returned.
				Dim nWorkCount As Integer = 0

				' Only the RESET and SET members for counters 1 and 2 pass the check below. Any
				' other value throws before the API is reached. VB's And does not short-circuit,
				' so all four comparisons are always evaluated. They have no side effects, so the
				' result is the same as with AndAlso.
				Try

					strMsg = strMsg & "("
					' Logs the selector as a number, not as the enum name.
					strMsg = strMsg & String.Format("enValue {0}", nValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					'Range check the parameters before making the API call.
					If nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_RESET_1 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_SET_1 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_RESET_2 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_SET_2 Then
						'Throw new exception if invalid choice was made.
						strSubRoutine = String.Format("Invalid work counter type: {0}", nValue.ToString())
						' strSubRoutine is reused here as the detail text of the exception.
						' Because ThrowNE runs inside the Try, the rejection still passes through
						' AllExceptionHandler and is logged with blnException set.
						ThrowNE(strMsg2, strSubRoutine)
					End If

					'Make the API call.
					nStatus = m_objApi.GetInt(UnitGenericKeyEnum._WORK_COUNTER, CShort(nValue), UnitData1Enum._OFFSET, nWorkCount, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)

				Catch ex As Exception
					' The same failure rule as the other getters applies here: 0 is returned if
					' AllExceptionHandler does not rethrow.
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the return.
					strReturn = strReturn & String.Format("Return: {0} ", nWorkCount)
					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logGet, blnException)
				End Try
				' Return the function data.
				Return (nWorkCount)
			End SyncLock
		End Function

		''' <summary>
		''' This function gets the target number of workpieces for the current program
		''' </summary>
		''' <param name="enValue">The counter to get back.</param>
		''' <returns>The target number of workpieces for the current program.</returns>
		Public Function GetWorkpieceCounterSet(ByVal enValue As Enumerations.WorkpieceCounterEnum) As Integer
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "GetWorkpieceCounterSet"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False

				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				' Accepts the same four selector values as GetWorkpieceCounter. It reads the
				' _WORK_COUNTER_SET key, which holds the target counts, instead of _WORK_COUNTER.
				Dim nValue As Integer = CInt(enValue)
				Dim nTargetWorkCount As Integer = 0

				Try

					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enValue {0}", nValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					'Range check the parameters before making the API call.
					If nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_RESET_1 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_SET_1 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_RESET_2 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_SET_2 Then
						'Throw new exception if invalid choice was made.
						strSubRoutine = String.Format("Invalid work counter type: {0}", nValue.ToString())
						' An invalid selector is rejected here before any read of the target key.
						ThrowNE(strMsg2, strSubRoutine)
					End If

					'Make the API call.
					nStatus = m_objApi.GetInt(UnitGenericKeyEnum._WORK_COUNTER_SET, CShort(nValue), UnitData1Enum._OFFSET, nTargetWorkCount, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)

				Catch ex As Exception
					' A failure leaves nTargetWorkCount at 0, and that is the value logged and
					' returned.
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the return.
					strReturn = strReturn & String.Format("Return: {0} ", nTargetWorkCount)
					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logGet, blnException)
				End Try
				' Return the function data.
				Return (nTargetWorkCount)
			End SyncLock
		End Function


		''' <summary>
		''' This function gets the work locator offset for a given workpeice type(
		''' </summary>
		''' <param name="enAxisIndex">The axis index. (Rotary tables are not allowed.)</param>
		''' <returns>The work locator offset.</returns>
		Public Function GetWorkLocatorOffsetNegativeSideEndFace(ByVal enAxisIndex As AxisIndex2Enum) As Double
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "GetWorkLocatorOffsetNegativeSideEndFace"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				' The locator calls take AxisIndex2Enum, not AxisIndexEnum, and pass the fixed
				' style 3 instead of going through GetStyleForAxisIndexEnum. The axis therefore
				' never picks a rotary style here.
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim dblOffset As Double = 0.0#
				Dim strReadBuffer As String = ""

				Try

					strMsg = strMsg & "("
					' Logs the axis as a number, unlike GetZeroOffset, which logs the name.
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					'Make the API call.
					nStatus = m_objApi.GetByString(UnitGenericKeyEnum._STOPPER_OFFSET_NEG, UnitData1Enum._OFFSET, nenAxisIndex, CShort(3), strReadBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)

					'Evaluate the output from the API call by parsing the string and returning a double data type
					dblOffset = GetDoubleDataValue(strReadBuffer, 0)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the return.
					strReturn = strReturn & String.Format("Return: {0} ", dblOffset)
					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logGet, blnException)
				End Try
				' Return the function data.
				Return (dblOffset)
			End SyncLock
		End Function

		''' <summary>
		''' This function gets the work locator offset for a given workpeice type(
		''' </summary>
		''' <param name="enAxisIndex">The axis index. (Rotary tables are not allowed.)</param>
		''' <returns>The work locator offset.</returns>
		Public Function GetWorkLocatorOffsetPositiveSideEndFace(ByVal enAxisIndex As AxisIndex2Enum) As Double
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "GetWorkLocatorOffsetPositiveSideEndFace"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				' Identical to the negative-side getter except for the _STOPPER_OFFSET_POS key.
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim dblOffset As Double = 0.0#
				Dim strReadBuffer As String = ""

				Try

					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					'Make the API call.
					nStatus = m_objApi.GetByString(UnitGenericKeyEnum._STOPPER_OFFSET_POS, UnitData1Enum._OFFSET, nenAxisIndex, CShort(3), strReadBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
					'Evaluate the output from the API call by parsing the string and returning a double data type
					dblOffset = GetDoubleDataValue(strReadBuffer, 0)
				Catch ex As Exception
					' A failed read returns and logs 0.0.
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the return.
					strReturn = strReturn & String.Format("Return: {0} ", dblOffset)
					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logGet, blnException)
				End Try
				' Return the function data.
				Return (dblOffset)
			End SyncLock
		End Function

		''' <summary>
		''' This function gets the master workpeice dimensions.
		''' </summary>
		''' <param name="enAxisIndex">The axis index.</param>
		''' <returns>The master workpeice dimension.</returns>
		Public Function GetWorkpieceMasterWork(ByVal enAxisIndex As AxisIndexEnum) As Double
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "GetWorkpieceMasterWork"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				' Master work always uses style 3, even for BA_Axis. This differs from zero
				' offset, zero shift and compensation, which take the style from
				' GetStyleForAxisIndexEnum. GetDoubleDataValue still receives the real axis.
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim dblMasterWorkpeice As Double = 0.0#
				Dim strReadBuffer As String = ""

				Try

					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Set the AxisIndexType flag as the style flag to be used by the API call.
					Dim nAxisIndexType As Short = 3

					' Make the API call.
					nStatus = m_objApi.GetByString(UnitGenericKeyEnum._MASTER_WORK, UnitData1Enum._OFFSET, nenAxisIndex, nAxisIndexType, strReadBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)

					'Evaluate the output from the API call by parsing the string and returning a double data type
					dblMasterWorkpeice = GetDoubleDataValue(strReadBuffer, enAxisIndex)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the return.
					strReturn = strReturn & String.Format("Return: {0} ", dblMasterWorkpeice)
					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logGet, blnException)
				End Try
				' Return the function data.
				Return (dblMasterWorkpeice)
			End SyncLock
		End Function

		''' <summary>
		''' This function gets the workpiece compensation measure.
		''' </summary>
		''' <param name="enAxisIndex">The axis index.</param>
		''' <returns>The workpiece compensation measure.</returns>
		Public Function GetWorkpieceCompensationMeasure(ByVal enAxisIndex As AxisIndexEnum) As Double
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "GetWorkpieceCompensationMeasure"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				' Uses the same per-axis style selection as the zero offset calls, so BA_Axis is
				' read with the rotary style.
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim nAxisIndexType As Short
				Dim dblCompensationMeasure As Double = 0.0#
				Dim strReadBuffer As String = ""

				Try

					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Set the AxisIndexType flag as the style flag from the enumeration to be used by the API call.
					nAxisIndexType = CShort(GetStyleForAxisIndexEnum(enAxisIndex))

					' Make the API call.
					nStatus = m_objApi.GetByString(UnitGenericKeyEnum._WORKPIECE_COMPENSATION, UnitData1Enum._OFFSET, nenAxisIndex, nAxisIndexType, strReadBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)

					'Evaluate the output from the API call by parsing the string and returning a double data type
					dblCompensationMeasure = GetDoubleDataValue(strReadBuffer, enAxisIndex)
				Catch ex As Exception
					' The usual failure rule applies: 0.0 is returned when the handler does not
					' rethrow.
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the return.
					strReturn = strReturn & String.Format("Return: {0} ", dblCompensationMeasure)
					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logGet, blnException)
				End Try
				' Return the function data.
				Return (dblCompensationMeasure)
			End SyncLock
		End Function

#End Region

#Region " Set Methods "

		''' <summary>
		''' This function sets the workpiece dimension decimal place selection
		''' </summary>
		''' <param name="enValue">The value to set.</param>
		Public Sub SetDataUnit(ByVal enValue As DataUnitEnum)
			' Nothing is sent to the control here. The only work is SetUnit in the base class, and
			' a False result is turned into an exception through ThrowNE.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "SetDataUnit"

				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False

				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nValue As Integer = CInt(enValue)

				Try

					strMsg = strMsg & "("
					' System.Enum.GetName returns Nothing for a value that is not defined in
					' DataUnitEnum. String.Format prints Nothing as empty text, so such a call is
					' logged as "(enValue ) - ". Unlike the other members, no subsystem is added
					' to the message.
					strMsg = strMsg & String.Format("enValue {0}", System.Enum.GetName(GetType(DataUnitEnum), nValue))
					strMsg = strMsg & ") - "
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)
					'Set the control input.
					If Not (SetUnit(enValue)) Then
						'Throw new exception if invalid choice was made.
						strSubRoutine = String.Format("{0}", "Invalid data unit")
						' Thrown inside the Try, so an invalid unit is reported through
						' AllExceptionHandler and logged with blnException set. strReturn stays
						' empty for this and every other setter.
						ThrowNE(strMsg2, strSubRoutine)
					End If
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

		''' <summary>
		''' This sets the information for the zero offset.
		''' </summary>
		''' <param name="enAxisIndex">The axis on which the value will be set.</param>
		''' <param name="dblValue">Data Value</param>
		Public Sub SetZeroOffset(ByVal enAxisIndex As AxisIndexEnum, ByVal dblValue As Double)
			' Writes through _ZEROSHIFT_STD, the same key GetZeroOffset reads.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "SetZeroOffset"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				' strWriteBuffer is filled by Double.ToString() with no format or culture given.
				' The digits and decimal separator in the buffer therefore follow the current
				' culture of the calling thread.
				Dim strWriteBuffer As String = ""
				' Order matters here. IsValidRange sees dblValue in the caller's units before
				' conversion, and only the converted millimetre value is written to the control.
				' In inch units, for example, 0.5 is checked as 0.5 and written as 12.7.
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Range check the parameters before making the API call.
					IsValidRange(dblValue, DataRangeEnum.WorkpieceOffset, strMsg2, nenAxisIndex)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, nenAxisIndex).ToString

					' Set the AxisIndexType flag as the style flag from the enumeration to be used by the API call.
					Dim nAxisIndexType As Short = CShort(GetStyleForAxisIndexEnum(enAxisIndex))

					' Make the API call.
					nStatus = m_objApi.SetByString(UnitGenericKeyEnum._ZEROSHIFT_STD, UnitData1Enum._OFFSET, nenAxisIndex, nAxisIndexType, strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					' If IsValidRange or ConvertUnitToMM throws, SetByString is never called, and
					' the control keeps its previous value.
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

		''' <summary>
		''' This adds to the present offset value.
		''' </summary>
		''' <param name="enAxisIndex">The axis on which the value will be set.</param>
		''' <param name="dblValue">Data Value</param>
		Public Sub AddZeroOffset(ByVal enAxisIndex As AxisIndexEnum, ByVal dblValue As Double)
			' AddByString sends only the increment. IsValidRange therefore checks the increment,
			' not the total the control ends up holding after the addition.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "AddZeroOffset"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Range check the parameters before making the API call.
					IsValidRange(dblValue, DataRangeEnum.WorkpieceOffset, strMsg2, nenAxisIndex)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, nenAxisIndex).ToString

					' Set the AxisIndexType flag as the style flag from the enumeration to be used by the API call.
					Dim nAxisIndexType As Short = CShort(GetStyleForAxisIndexEnum(enAxisIndex))

					' Make the API call.
					nStatus = m_objApi.AddByString(UnitGenericKeyEnum._ZEROSHIFT_STD, UnitData1Enum._OFFSET, nenAxisIndex, nAxisIndexType, strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					' A rejected increment never reaches AddByString, so the stored offset is left
					' unchanged.
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

		''' <summary>
		''' This sets the information for the zero shift.
		''' </summary>
		''' <param name="enAxisIndex">The axis on which the value will be set.</param>
		''' <param name="dblValue">Data Value to be set</param>
		Public Sub SetZeroShift(ByVal enAxisIndex As AxisIndexEnum, ByVal dblValue As Double)
			' Writes through _ZEROSHIFT_USER, the same key GetZeroShift reads. Validation and
			' conversion are the same as in SetZeroOffset.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "SetZeroShift"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Range check the parameters before making the API call.
					IsValidRange(dblValue, DataRangeEnum.WorkpieceOffset, strMsg2, nenAxisIndex)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, nenAxisIndex).ToString

					' Set the AxisIndexType flag as the style flag from the enumeration to be used by the API call.
					Dim nAxisIndexType As Short = CShort(GetStyleForAxisIndexEnum(enAxisIndex))

					' Make the API call.
					nStatus = m_objApi.SetByString(UnitGenericKeyEnum._ZEROSHIFT_USER, UnitData1Enum._OFFSET, nenAxisIndex, nAxisIndexType, strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub


		''' <summary>
		''' This adds a value to the present zero shift
		''' </summary>
		''' <param name="enAxisIndex">The axis on which the value will be set.</param>
		''' <param name="dblValue">Data Value to be set</param>
		Public Sub AddZeroShift(ByVal enAxisIndex As AxisIndexEnum, ByVal dblValue As Double)
			' As in AddZeroOffset, the range check applies to the increment passed to AddByString
			' and not to the resulting zero shift.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "AddZeroShift"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Range check the parameters before making the API call.
					IsValidRange(dblValue, DataRangeEnum.WorkpieceOffset, strMsg2, nenAxisIndex)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, nenAxisIndex).ToString

					' Set the AxisIndexType flag as the style flag from the enumeration to be used by the API call.
					Dim nAxisIndexType As Short = CShort(GetStyleForAxisIndexEnum(enAxisIndex))

					' Make the API call.
					nStatus = m_objApi.AddByString(UnitGenericKeyEnum._ZEROSHIFT_USER, UnitData1Enum._OFFSET, nenAxisIndex, nAxisIndexType, strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

		'''<summary>
		'''This calibrates the ZeroShift for an axis.
		'''</summary>
		'''<param name="enAxisIndex">The axis on which the value will be set.</param>
		'''<param name="dblValue">Data Value to be set</param>
		Private Sub CalZeroShift(ByVal enAxisIndex As AxisIndexEnum, ByVal dblValue As Double)
			' Unlike the Set and Add paths, no IsValidRange check runs before the conversion. The
			' value goes straight to CalByString on the _ZEROSHIFT_USER key.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "CalZeroShift"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, nenAxisIndex).ToString

					' Set the AxisIndexType flag as the style flag from the enumeration to be used by the API call.
					Dim nAxisIndexType As Short = CShort(GetStyleForAxisIndexEnum(enAxisIndex))

					' Make the API call.
					nStatus = m_objApi.CalByString(UnitGenericKeyEnum._ZEROSHIFT_USER, UnitData1Enum._OFFSET, nenAxisIndex, nAxisIndexType, strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

		''' <summary>
		''' This calibrates the ZeroOffset for an axis.
		''' </summary>
		''' <param name="enAxisIndex">The axis on which the value will be set.</param>
		''' <param name="dblValue">Data Value to be set</param>
		Private Sub CalZeroOffset(ByVal enAxisIndex As AxisIndexEnum, ByVal dblValue As Double)
			' Same steps as CalZeroShift, but on the _ZEROSHIFT_STD key. No range check runs
			' before CalByString.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "CalZeroOffset"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, nenAxisIndex).ToString

					' Set the AxisIndexType flag as the style flag from the enumeration to be used by the API call.
					Dim nAxisIndexType As Short = CShort(GetStyleForAxisIndexEnum(enAxisIndex))

					' Make the API call.
					nStatus = m_objApi.CalByString(UnitGenericKeyEnum._ZEROSHIFT_STD, UnitData1Enum._OFFSET, nenAxisIndex, nAxisIndexType, strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

		''' <summary>
		''' This function sets the workpiece counter to a given value.
		''' </summary>
		''' <param name="enValue">The counter to set.</param>
		''' <param name="intValue">The value to which the counter is set.</param>
		Public Sub SetWorkpieceCounter(ByVal enValue As WorkpieceCounterEnum, ByVal intValue As Integer)
			' Only the counter selector is checked. intValue goes to SetInt as given.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "SetWorkpieceCounter"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nValue As Integer = CInt(enValue)
				Try

					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enValue {0}", nValue.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("intValue {0}", intValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					'Range check the parameters before making the API call.
					If nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_RESET_1 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_SET_1 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_RESET_2 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_SET_2 Then
						'Throw new exception if invalid choice was made.
						strSubRoutine = String.Format("Invalid work counter type: {0}", nValue.ToString())
						' A rejected selector stops the method before SetInt, so no counter is
						' written.
						ThrowNE(strMsg2, strSubRoutine)
					End If

					'Make the API call.
					nStatus = m_objApi.SetInt(UnitGenericKeyEnum._WORK_COUNTER, CShort(nValue), UnitData1Enum._OFFSET, intValue, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub


		''' <summary>
		''' This function Adds to the present workpiece counter.
		''' </summary>
		''' <param name="enValue">The counter to add to.</param>
		''' <param name="intValue">The value to which the counter is added.</param>
		Public Sub AddWorkpieceCounter(ByVal enValue As WorkpieceCounterEnum, ByVal intValue As Integer)
			' AddInt receives the increment, which may be negative. Only the selector is validated
			' here; the size of the increment is not.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "AddWorkpieceCounter"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nValue As Integer = CInt(enValue)
				Try

					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enValue {0}", nValue.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("intValue {0}", intValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					'Range check the parameters before making the API call.
					If nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_RESET_1 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_SET_1 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_RESET_2 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_SET_2 Then
						'Throw new exception if invalid choice was made.
						strSubRoutine = String.Format("Invalid work counter type: {0}", nValue.ToString())
						ThrowNE(strMsg2, strSubRoutine)
					End If

					'Make the API call.
					nStatus = m_objApi.AddInt(UnitGenericKeyEnum._WORK_COUNTER, CShort(nValue), UnitData1Enum._OFFSET, intValue, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

		''' <summary>
		''' This function sets the workpiece counter to a given value.
		''' </summary>
		''' <param name="enValue">The target counter value to set.</param>
		''' <param name="intValue">The value to which the counter target is set.</param>
		Public Sub SetWorkpieceCounterSet(ByVal enValue As Enumerations.WorkpieceCounterEnum, ByVal intValue As Integer)
			' Writes the target count through _WORK_COUNTER_SET and accepts the same four selector
			' values as the counter methods.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "SetWorkpieceCounterSet"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nValue As Integer = CInt(enValue)
				Try

					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enValue {0}", nValue.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("intValue {0}", intValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					'Range check the parameters before making the API call.
					If nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_RESET_1 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_SET_1 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_RESET_2 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_SET_2 Then
						'Throw new exception if invalid choice was made.
						strSubRoutine = String.Format("Invalid work counter type: {0}", nValue.ToString())
						' A rejected selector stops the method before the target count is written.
						ThrowNE(strMsg2, strSubRoutine)
					End If

					'Make the API call.
					nStatus = m_objApi.SetInt(UnitGenericKeyEnum._WORK_COUNTER_SET, CShort(nValue), UnitData1Enum._OFFSET, intValue, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub


		''' <summary>
		''' This function adds to the present target workpiece counter.
		''' </summary>
		''' <param name="enValue">The target counter value to add to.</param>
		''' <param name="intValue">The value to which the counter is added.</param>
		Public Sub AddWorkpieceCounterSet(ByVal enValue As Enumerations.WorkpieceCounterEnum, ByVal intValue As Integer)
			' Adds intValue to the stored target count. As in AddWorkpieceCounter, only the
			' selector is checked.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "AddWorkpieceCounterSet"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nValue As Integer = CInt(enValue)
				Try

					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enValue {0}", nValue.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("intValue {0}", intValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					'Range check the parameters before making the API call.
					If nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_RESET_1 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_SET_1 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_RESET_2 And nValue <> WorkpieceCounterEnum._WORKPIECE_COUNTER_SET_2 Then
						'Throw new exception if invalid choice was made.
						strSubRoutine = String.Format("Invalid work counter type: {0}", nValue.ToString())
						ThrowNE(strMsg2, strSubRoutine)
					End If

					'Make the API call.
					nStatus = m_objApi.AddInt(UnitGenericKeyEnum._WORK_COUNTER_SET, CShort(nValue), UnitData1Enum._OFFSET, intValue, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub


		''' <summary>
		''' This function sets the work locator offset parameter.
		''' </summary>
		''' <param name="enAxisIndex"> the axis.</param>
		''' <param name="dblValue">The value to set.</param>
		Public Sub SetWorkLocatorOffsetNegativeSideEndFace(ByVal enAxisIndex As AxisIndex2Enum, ByVal dblValue As Double)
			' The range kind here is WorkLocatorOffset, not WorkpieceOffset. The locator calls
			' always pass the fixed style 3.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "SetWorkLocatorOffsetNegativeSideEndFace"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Range check the parameters before making the API call.
					IsValidRange(dblValue, DataRangeEnum.WorkLocatorOffset, strMsg2, nenAxisIndex)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, nenAxisIndex).ToString

					' Make the API call.
					nStatus = m_objApi.SetByString(UnitGenericKeyEnum._STOPPER_OFFSET_NEG, UnitData1Enum._OFFSET, nenAxisIndex, CShort(3), strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub


		''' <summary>
		''' This function adds to the present work locator offset.
		''' </summary>
		''' <param name="enAxisIndex">The axis.</param>
		''' <param name="dblValue">The value to set.</param>
		Public Sub AddWorkLocatorOffsetNegativeSideEndFace(ByVal enAxisIndex As AxisIndex2Enum, ByVal dblValue As Double)
			' The WorkLocatorOffset range check applies to the increment sent to AddByString, not
			' to the resulting offset.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "AddWorkLocatorOffsetNegativeSideEndFace"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Range check the parameters before making the API call.
					IsValidRange(dblValue, DataRangeEnum.WorkLocatorOffset, strMsg2, nenAxisIndex)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, nenAxisIndex).ToString

					' Make the API call.
					nStatus = m_objApi.AddByString(UnitGenericKeyEnum._STOPPER_OFFSET_NEG, UnitData1Enum._OFFSET, nenAxisIndex, CShort(3), strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

		''' <summary>
		''' This function sets the work locator offset parameter.
		''' </summary>
		''' <param name="enAxisIndex"></param>
		''' <param name="dblValue">The value to set.</param>
		Public Sub SetWorkLocatorOffsetPositiveSideEndFace(ByVal enAxisIndex As AxisIndex2Enum, ByVal dblValue As Double)
			' Writes the positive-side locator key _STOPPER_OFFSET_POS with the fixed style 3,
			' after the WorkLocatorOffset range check.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "SetWorkLocatorOffsetPositiveSideEndFace"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Range check the parameters before making the API call.
					IsValidRange(dblValue, DataRangeEnum.WorkLocatorOffset, strMsg2, nenAxisIndex)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, 0).ToString

					' Make the API call.
					nStatus = m_objApi.SetByString(UnitGenericKeyEnum._STOPPER_OFFSET_POS, UnitData1Enum._OFFSET, nenAxisIndex, CShort(3), strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

		''' <summary>
		''' This function adds to the present work locator offset.
		''' </summary>
		''' <param name="enAxisIndex"></param>
		''' <param name="dblValue">The value to set.</param>
		Public Sub AddWorkLocatorOffsetPositiveSideEndFace(ByVal enAxisIndex As AxisIndex2Enum, ByVal dblValue As Double)
			' The WorkLocatorOffset range check applies to the increment, not to the sum stored on
			' the positive side.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "AddWorkLocatorOffsetPositiveSideEndFace"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Range check the parameters before making the API call.
					IsValidRange(dblValue, DataRangeEnum.WorkLocatorOffset, strMsg2, nenAxisIndex)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, 0).ToString

					' Make the API call.
					nStatus = m_objApi.AddByString(UnitGenericKeyEnum._STOPPER_OFFSET_POS, UnitData1Enum._OFFSET, nenAxisIndex, CShort(3), strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

		''' <summary>
		''' This function sets the master workpeice dimensions.
		''' </summary>
		''' <param name="enAxisIndex">The axis index.</param>
		''' <param name="dblValue">The value to be set.</param>
		Public Sub SetWorkpieceMasterWork(ByVal enAxisIndex As AxisIndexEnum, ByVal dblValue As Double)
			' Uses the WorkpieceMasterWork range and the fixed style 3 for every axis, so this
			' matches what GetWorkpieceMasterWork reads back.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "SetWorkpieceMasterWork"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Range check the parameters before making the API call.
					IsValidRange(dblValue, DataRangeEnum.WorkpieceMasterWork, strMsg2, nenAxisIndex)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, nenAxisIndex).ToString

					' Set the AxisIndexType flag as the style flag to be used by the API call.
					Dim nAxisIndexType As Short = 3

					' Make the API call.
					nStatus = m_objApi.SetByString(UnitGenericKeyEnum._MASTER_WORK, UnitData1Enum._OFFSET, nenAxisIndex, nAxisIndexType, strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub


		''' <summary>
		''' Add to a workpiece dimension
		''' </summary>
		''' <param name="enAxisIndex">The the axis on which the value will be set.</param>
		''' <param name="dblValue">Data value.</param>
		Public Sub AddWorkpieceMasterWork(ByVal enAxisIndex As AxisIndexEnum, ByVal dblValue As Double)
			' The range check covers only the increment added to the master work dimension, not
			' the resulting dimension.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "AddWorkpieceMasterWork"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Range check the parameters before making the API call.
					IsValidRange(dblValue, DataRangeEnum.WorkpieceMasterWork, strMsg2, nenAxisIndex)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, nenAxisIndex).ToString

					' Set the AxisIndexType flag as the style flag to be used by the API call.
					Dim nAxisIndexType As Short = 3

					' Make the API call.
					nStatus = m_objApi.AddByString(UnitGenericKeyEnum._MASTER_WORK, UnitData1Enum._OFFSET, nenAxisIndex, nAxisIndexType, strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

		''' <summary>
		''' This function sets the workpeice compensation measure.
		''' </summary>
		''' <param name="enAxisIndex">The axis index.</param>
		''' <param name="dblValue">Data Value</param>
		Public Sub SetWorkpieceCompensationMeasure(ByVal enAxisIndex As AxisIndexEnum, ByVal dblValue As Double)
			' Uses the WorkpieceCompensationMeasure range. The style comes from
			' GetStyleForAxisIndexEnum, as in GetWorkpieceCompensationMeasure.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "SetWorkpieceCompensationMeasure"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Range check the parameters before making the API call.
					IsValidRange(dblValue, DataRangeEnum.WorkpieceCompensationMeasure, strMsg2, nenAxisIndex)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, nenAxisIndex).ToString

					' Set the AxisIndexType flag as the style flag from the enumeration to be used by the API call.
					Dim nAxisIndexType As Short = CShort(GetStyleForAxisIndexEnum(enAxisIndex))

					' Make the API call.
					nStatus = m_objApi.SetByString(UnitGenericKeyEnum._WORKPIECE_COMPENSATION, UnitData1Enum._OFFSET, nenAxisIndex, nAxisIndexType, strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

		''' <summary>
		''' Add to a workpiece compensation measure
		''' </summary>
		''' <param name="enAxisIndex">The axis on which the value will be set.</param>
		''' <param name="dblValue">Data value to set.</param>
		Public Sub AddWorkpieceCompensationMeasure(ByVal enAxisIndex As AxisIndexEnum, ByVal dblValue As Double)
			' The range check applies to the increment sent to AddByString, not to the
			' compensation value that results.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "AddWorkpieceCompensationMeasure"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Range check the parameters before making the API call.
					IsValidRange(dblValue, DataRangeEnum.WorkpieceCompensationMeasure, strMsg2, nenAxisIndex)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, nenAxisIndex).ToString

					' Set the AxisIndexType flag as the style flag from the enumeration to be used by the API call.
					Dim nAxisIndexType As Short = CShort(GetStyleForAxisIndexEnum(enAxisIndex))

					' Make the API call.
					nStatus = m_objApi.AddByString(UnitGenericKeyEnum._WORKPIECE_COMPENSATION, UnitData1Enum._OFFSET, nenAxisIndex, nAxisIndexType, strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

#End Region

#Region " CAL Methods "

		''' <summary>
		''' This calibrates the WorkLocatorOffset for an axis.
		''' </summary>
		''' <param name="enAxisIndex">The axis on which the value will be set.</param>
		''' <param name="dblValue">Data Value</param>
		Private Sub CalWorkLocatorOffsetNegativeSideEndFace(ByVal enAxisIndex As AxisIndex2Enum, ByVal dblValue As Double)
			' No IsValidRange check runs before the CalByString call on _STOPPER_OFFSET_NEG. The
			' style is the fixed 3 used by the other locator calls.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "CalWorkLocatorOffsetNegativeSideEndFace"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, 0).ToString

					' Make the API call.
					nStatus = m_objApi.CalByString(UnitGenericKeyEnum._STOPPER_OFFSET_NEG, UnitData1Enum._OFFSET, nenAxisIndex, CShort(3), strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

		''' <summary>
		''' This calibrates the WorkLocatorOffset for an axis.
		''' </summary>
		''' <param name="enAxisIndex">The axis on which the value will be set.</param>
		''' <param name="dblValue">Data Value</param>
		Private Sub CalWorkLocatorOffsetPositiveSideEndFace(ByVal enAxisIndex As AxisIndex2Enum, ByVal dblValue As Double)
			' Same as the negative-side calibration, but on the _STOPPER_OFFSET_POS key, again
			' with no range check before CalByString.
			SyncLock m_objBaseLock
				Const m_strErrorRoutine As String = "CalWorkLocatorOffsetPositiveSideEndFace"
				Dim nStatus As Short
				Dim strMsg As String
				Dim strMsg2 As String
				Dim strSubRoutine As String
				Dim strReturn As String
				Dim blnException As Boolean = False
				strMsg = ""
				strMsg2 = ""
				strReturn = ""
				strSubRoutine = m_strErrorRoutine
				Dim nenAxisIndex As Short = CShort(enAxisIndex)
				Dim strWriteBuffer As String = ""
				Try
					strMsg = strMsg & "("
					strMsg = strMsg & String.Format("enAxisIndex {0}", nenAxisIndex.ToString())
					strMsg = strMsg & ", "
					strMsg = strMsg & String.Format("dblValue {0}", dblValue.ToString())
					strMsg = strMsg & ") - "
					strMsg = strMsg & String.Format("Subsystem {0}", System.Enum.GetName(GetType(SubSystemEnum), m_intCurrentSubSystem))
					strMsg2 = String.Format("{0}{1}", m_strErrorRoutine, strMsg)

					' Convert from inch to mm if the unit type is inch.
					strWriteBuffer = ConvertUnitToMM(dblValue, 0).ToString

					' Make the API call.
					nStatus = m_objApi.CalByString(UnitGenericKeyEnum._STOPPER_OFFSET_POS, UnitData1Enum._OFFSET, nenAxisIndex, CShort(3), strWriteBuffer, m_nSubSystem)

					'Check the error code from the API and throw an exception if there was a problem.
					CheckErrorCode(nStatus, strMsg2)
				Catch ex As Exception
					blnException = True
					' Handle any caught exception.
					AllExceptionHandler(m_strErrorRoutine, strMsg, ex)

				Finally

					' Log the out parameters if using logging level 3. Log the message at the information level.
					LogMessage(m_strErrorRoutine, strMsg, strReturn, LoggingLevelEnum.logSet, blnException)
				End Try
			End SyncLock
		End Sub

#End Region

	End Class

End Namespace

#End Region
