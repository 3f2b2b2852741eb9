Imports Lorvelio.CGDATAPI.Enumerations

Namespace DataAPI
''' <summary>
''' Friend, so the class is visible only inside this assembly. It reads and writes loader registers
''' and point-table positions. Every API call passes m_nSubSystem as the subsystem rather than a
''' fixed constant.
''' </summary>
Friend Class CLoader
    Inherits CBase

    Public Sub New()
        MyBase.New(CIO_CLASS_ID, "CIO")
        ' Set subsystem for all API calls in this class
        m_intCurrentSubSystem = NC_LOADER_1
        ' Unlike CIO, this also sets m_nSubSystem. That field is passed to every API call below
        ' and written into every log message.
        m_nSubSystem = NC_LOADER_1
    End Sub

    ''' <summary>
    ''' Retrieves the value of a loader register.
    ''' </summary>
    ''' <param name="intIndex">Loader register index</param>
    ''' <returns> Value of the specified loader register.</returns>
    ''' <remarks> 
    ''' System must be set for object to operate on loader (CMIII CMSystem.SetSubsystem("NC_LOADER_1")), 
    ''' otherwise an exception will be thrown.
    ''' </remarks>
    Public Function GetRegisterData(intIndex As Integer) As Integer
        Dim strMsg As String
        Dim strHdr As String
        Dim strTemp As String
        Dim nError As Short
        Dim intValue As Integer
        Dim blnErr As Boolean
        Dim strFunctionName As String

        SyncLock m_objBaseLock

            strMsg = ""
            strHdr = ""
            strTemp = ""
            strTemp = ""
            strFunctionName = "GetRegisterData"
            intValue = 0

            Try
                strMsg &= "("
                strMsg &= String.Format("intIndex {0}", intIndex.ToString)
                strMsg &= ") - "
                strMsg &= String.Format("Subsystem {0}", m_nSubSystem)

                strHdr = String.Concat(strFunctionName, strMsg)
                '2902 for wh register IO, 3049 for register
                nError = m_objApi.GetInt(LOADER_REGISTER_DATA_MAJOR_INDEX, CShort(intIndex), 0, intValue, m_nSubSystem)

                'Version 1.0.0.1, changed from API throwing error to API returning error code
                CheckErrorCode(nError, strHdr)

            Catch ex As Exception
                blnErr = True
                AllExceptionHandler(strFunctionName, strMsg, ex)
            Finally
                strTemp &= String.Format("Return: {0} ", intValue)
                LogMessage(strFunctionName, strMsg, strTemp, LoggingLevelEnum.logGet, blnErr)

            End Try

            ' Return value
            GetRegisterData = intValue

        End SyncLock

    End Function

    ''' <summary>
    ''' Retrieves positions in the point table (from the Loader Registration Table).
    ''' </summary>
    ''' <param name="intIndex">Point table number (0 - 9999)</param>
    ''' <param name="enAxisIndex">Selected axis (LoaderAxisIndexEnum).</param>
    ''' <returns> position value of the point table.</returns>
    ''' <remarks> 
    ''' Position units are in milimeters (to the thousandth) or thousandths of an inch.
    ''' System must be set for object to operate on loader (CMIII CMSystem.SetSubsystem("NC_LOADER_1")), 
    ''' otherwise an exception will be thrown. 
    ''' </remarks>
    Public Function GetPointData(intIndex As Integer, enAxisIndex As LoaderAxisIndexEnum) As Double
        Dim strMsg As String
        Dim strHdr As String
        Dim strTemp As String
        Dim nError As Short
        Dim intValue As Integer
        Dim intAxisIndex As Integer
        Dim blnErr As Boolean
        Dim strFunctionName As String

        SyncLock m_objBaseLock

            strMsg = ""
            strHdr = ""
            strTemp = ""
            strTemp = ""
            strFunctionName = "GetPointData"
            intValue = 0
            intAxisIndex = enAxisIndex

            Try
                strMsg &= "("
                strMsg &= String.Format("intIndex {0}", intIndex.ToString)
                strMsg &= ", "
                strMsg &= String.Format("enAxisIndex {0}", intAxisIndex.ToString)
                strMsg &= ") - "
                strMsg &= String.Format("Subsystem {0}", m_nSubSystem)

                strHdr = String.Concat(strFunctionName, strMsg)

                ' The axis is passed as the third argument. The table holds positions as integers
                ' in thousandths.
                nError = m_objApi.GetInt(LOADER_REFERENCE_POINT_DATA_MAJOR_INDEX, CShort(intIndex), intAxisIndex, intValue, m_nSubSystem)
                CheckErrorCode(nError, strHdr)

                ' The / operator does floating-point division on Integers, so a stored 12345
                ' becomes 12.345 before RoundToLarger is applied with 2 digits.
                GetPointData = intValue / 1000
                GetPointData = RoundToLarger(GetPointData, 2)

            Catch ex As Exception
                blnErr = True
                AllExceptionHandler(strFunctionName, strMsg, ex)
            Finally
                ' GetPointData serves as the return variable. After an exception it holds whatever
                ' was assigned before the failure, or 0 if nothing was.
                strTemp &= String.Format("Return: {0} ", GetPointData)
                LogMessage(strFunctionName, strMsg, strTemp, LoggingLevelEnum.logGet, blnErr)

            End Try

        End SyncLock

    End Function

    ''' <summary>
    ''' Sets the value of the loader register (overwrites existing values).
    ''' </summary>
    ''' <param name="intIndex">Loader register index</param>
    ''' <param name="intValue">Integer value to be set.</param>
    ''' <remarks> 
    ''' System must be set for object to operate on loader (CMIII CMSystem.SetSubsystem("NC_LOADER_1")), 
    ''' otherwise an exception will be thrown.  
    ''' </remarks>
    Public Sub SetRegisterData(intIndex As Integer, intValue As Integer)
        Dim strMsg As String
        Dim strHdr As String
        Dim strTemp As String
        Dim nError As Short
        Dim blnErr As Boolean
        Dim strFunctionName As String

        SyncLock m_objBaseLock

            strMsg = ""
            strHdr = ""
            strTemp = ""
            strTemp = ""
            strFunctionName = "SetRegisterData"

            Try
                strMsg &= "("
                strMsg &= String.Format("intIndex {0}", intIndex.ToString)
                strMsg &= ", "
                strMsg &= String.Format("intValue {0}", intValue.ToString)
                strMsg &= ") - "
                strMsg &= String.Format("Subsystem {0}", m_nSubSystem)

                strHdr = strFunctionName & strMsg

                nError = m_objApi.SetInt(LOADER_REGISTER_DATA_MAJOR_INDEX, CShort(intIndex), 0, intValue, m_nSubSystem)

                'Version 1.0.0.1, changed from API throwing error to API returning error code
                CheckErrorCode(nError, strHdr)

            Catch ex As Exception
                blnErr = True
                AllExceptionHandler(strFunctionName, strMsg, ex)
            Finally
                ' strTemp stays empty, so set calls are logged without a return part.
                LogMessage(strFunctionName, strMsg, strTemp, LoggingLevelEnum.logSet, blnErr)
            End Try

        End SyncLock

    End Sub

    ''' <summary>
    ''' Increments a loader register value by a specified amount.
    ''' </summary>
    ''' <param name="intIndex">Loader register index</param>
    ''' <param name="intValue">Integer value to be added to specified register.</param>
    ''' <remarks> 
    ''' System must be set for object to operate on loader (CMIII CMSystem.SetSubsystem("NC_LOADER_1")), 
    ''' otherwise an exception will be thrown.
    ''' </remarks>
    Public Sub AddRegisterData(intIndex As Integer, intValue As Integer)
        Dim strMsg As String
        Dim strHdr As String
        Dim strTemp As String
        Dim nError As Short
        Dim blnErr As Boolean
        Dim strFunctionName As String

        SyncLock m_objBaseLock

            strMsg = ""
            strHdr = ""
            strTemp = ""
            strTemp = ""
            strFunctionName = "AddRegisterData"


            Try
                strMsg &= "("
                strMsg &= String.Format("intIndex {0}", intIndex.ToString)
                strMsg &= ", "
                strMsg &= String.Format("intValue {0}", intValue.ToString)
                strMsg &= ") - "
                strMsg &= String.Format("Subsystem {0}", m_nSubSystem)

                strHdr = strFunctionName & strMsg

                nError = m_objApi.AddInt(LOADER_REGISTER_DATA_MAJOR_INDEX, CShort(intIndex), 0, intValue, m_nSubSystem)

                'Version 1.0.0.1, changed from API throwing error to API returning error code
                CheckErrorCode(nError, strHdr)

            Catch ex As Exception
                blnErr = True
                AllExceptionHandler(strFunctionName, strMsg, ex)
            Finally
                LogMessage(strFunctionName, strMsg, strTemp, LoggingLevelEnum.logSet, blnErr)
            End Try

        End SyncLock


    End Sub

    ''' <summary>
    ''' Sets positions in the point table (from the Loader Registration Table).
    ''' </summary>
    ''' <param name="intIndex">Point table number (0 - 9999)</param>
    ''' <param name="enAxisIndex">Selected axis for which data is set (LoaderAxisIndexEnum).</param>
    ''' <param name="dblValue">New position value</param>
    ''' <remarks> 
    ''' Position units are in milimeters (to the thousandth) or thousandths of an inch. 
    ''' System must be set for object to operate on loader (CMIII CMSystem.SetSubsystem("NC_LOADER_1")), 
    ''' otherwise an exception will be thrown. 
    ''' </remarks>
    Public Sub SetPointData(intIndex As Integer, enAxisIndex As LoaderAxisIndexEnum, dblValue As Double)
        Dim strMsg As String
        Dim strHdr As String
        Dim strTemp As String
        Dim nError As Short
        Dim intValue As Integer
        Dim intAxisIndex As Integer
        Dim blnErr As Boolean
        Dim strFunctionName As String

        SyncLock m_objBaseLock

            strMsg = ""
            strHdr = ""
            strTemp = ""
            strTemp = ""
            strFunctionName = "SetPointData"
            intAxisIndex = enAxisIndex


            Try
                strMsg &= "("
                strMsg &= String.Format("intIndex {0}", intIndex.ToString)
                strMsg &= ", "
                strMsg &= String.Format("enAxisIndex {0}", intAxisIndex.ToString)
                strMsg &= ", "
                strMsg &= String.Format("dblValue {0}", dblValue.ToString)
                strMsg &= ") - "
                strMsg &= String.Format("Subsystem {0}", m_nSubSystem)

                strHdr = strFunctionName & strMsg

                ' The value passes through RoundToLarger with 2 digits and is then scaled to
                ' thousandths, so 12.34 is sent as 12340. CInt rounds halves to even and raises
                ' OverflowException above the Integer range, which is about 2147483.647 units.
                intValue = CInt(RoundToLarger(dblValue, 2) * 1000)
                nError = m_objApi.SetInt(LOADER_REFERENCE_POINT_DATA_MAJOR_INDEX, CShort(intIndex), intAxisIndex, intValue, m_nSubSystem)

                'Version 1.0.0.1, changed from API throwing error to API returning error code
                CheckErrorCode(nError, strHdr)

            Catch ex As Exception
                blnErr = True
                AllExceptionHandler(strFunctionName, strMsg, ex)
            Finally
                LogMessage(strFunctionName, strMsg, strTemp, LoggingLevelEnum.logSet, blnErr)

            End Try

        End SyncLock

    End Sub

    ''' <summary>
    ''' Increments positions in the point table (from the Loader Registration Table).
    ''' </summary>
    ''' <param name="intIndex">Point table number (0 - 9999)</param>
    ''' <param name="enAxisIndex">Selected axis for which data is set (LoaderAxisIndexEnum).</param>
    ''' <param name="dblValue">value to be added to the current position value</param>
    ''' <remarks> 
    ''' Position units are in milimeters (to the thousandth) or thousandths of an inch.
    ''' System must be set for object to operate on loader (CMIII CMSystem.SetSubsystem("NC_LOADER_1")), 
    ''' otherwise an exception will be thrown. 
    ''' </remarks>
    Public Sub AddPointData(intIndex As Integer, enAxisIndex As LoaderAxisIndexEnum, dblValue As Double)
        Dim strMsg As String
        Dim strHdr As String
        Dim strTemp As String
        Dim nError As Short
        Dim intValue As Integer
        Dim intAxisIndex As Integer
        Dim blnErr As Boolean
        Dim strFunctionName As String

        SyncLock m_objBaseLock

            strMsg = ""
            strHdr = ""
            strTemp = ""
            strTemp = ""
            strFunctionName = "AddPointData"
            intAxisIndex = enAxisIndex

            Try
                strMsg &= "("
                strMsg &= String.Format("intIndex {0}", intIndex.ToString)
                strMsg &= ", "
                strMsg &= String.Format("enAxisIndex {0}", intAxisIndex.ToString)
                strMsg &= ", "
                strMsg &= String.Format("dblValue {0}", dblValue.ToString)
                strMsg &= ") - "
                strMsg &= String.Format("Subsystem {0}", m_nSubSystem)

                strHdr = strFunctionName & strMsg

                ' The increment is converted exactly as in SetPointData, so it is added in the
                ' same thousandths units the table stores.
                intValue = CInt(RoundToLarger(dblValue, 2) * 1000)
                nError = m_objApi.AddInt(LOADER_REFERENCE_POINT_DATA_MAJOR_INDEX, CShort(intIndex), intAxisIndex, intValue, m_nSubSystem)

                'Version 1.0.0.1, changed from API throwing error to API returning error code
                CheckErrorCode(nError, strHdr)

            Catch ex As Exception
                blnErr = True
                AllExceptionHandler(strFunctionName, strMsg, ex)
            Finally
                LogMessage(strFunctionName, strMsg, strTemp, LoggingLevelEnum.logSet, blnErr)

            End Try

        End SyncLock


    End Sub

End Class
End Namespace
