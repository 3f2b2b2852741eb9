Imports Lorvelio.CGDATAPI.Enumerations

Namespace DataAPI
''' <summary>
''' CIO wraps the PLC-side I/O calls of m_objApi. Each public method follows the same pattern. It
''' builds a log message from the arguments, calls the API, and turns a bad result into an error
''' through ThrowNE. Any exception goes to AllExceptionHandler, and the outcome is logged in Finally
''' whether the call succeeded or not.
''' </summary>
Public Class CIO
    Inherits CBase

    Public Sub New()
        ' Every I/O call in this class also passes NC_PLC to the API directly, so the subsystem
        ' argument does not depend on the base-class fields.
        MyBase.New(CIO_CLASS_ID, "CIO")
        ' Set subsystem for all API calls in this class
        m_intCurrentSubSystem = NC_PLC
    End Sub

    ''' <summary>
    ''' The GetBitIO method retrieves the On/Off state of a designated I/O bit.
    ''' </summary>
    ''' <param name="enIO">The type of I/O to be processed (Input or Output)</param>
    ''' <param name="intAddressIndex">Address of bit within IO group (1 - based). </param>
    ''' <param name="enBit">Bit location within byte that is returned (range 0 - 15). </param>
    ''' <returns>The On/Off state of the bit.</returns>
    ''' <remarks> 
    ''' <para>The GetBitIO method retrieves the On/Off state of the I/O bit as designated by the enIO 
    ''' and intAddressIndex parameters.</para>
    ''' <para>The number of total addressable I/O bits available are based on your machine.</para>
    ''' <para>Example code: MsgBox CIO.GetBitIO (enInput, 50, enBit7)</para>
    ''' <para>Samping Rate: All I/O States are sampled by the system. 
    ''' I/O state through the GetBitIO function is real time and is not subject to the system's sampling rate.</para> 
    ''' Important: Use only numbers defined in your system manual.
    ''' </remarks>
    Public Function GetBitIO(enIO As IOTypeEnum, intAddressIndex As Integer, enBit As BitsEnum) As OnOffStateEnum

        Dim strTemp As String
        Dim strRet As String
        Dim strMsg As String
        Dim strHdr As String
        Dim nError As Short
        Dim nvalue As SByte
        Dim nIOType As Integer
        Dim nBit As Integer
        Dim blnErr As Boolean
        Dim enTemp As OnOffStateEnum
        Dim strFunctionName As String

        SyncLock m_objBaseLock
            strMsg = ""
            strHdr = ""
            strRet = ""
            strTemp = ""
            strFunctionName = "GetBitIO"
            nvalue = 0
            ' The enum is copied to a plain Integer so the range check below applies to the raw
            ' value. VB allows any integer to be cast to BitsEnum, even one that is not a defined
            ' member.
            nBit = enBit
            nIOType = enIO

            Try
                strMsg &= "("
                strMsg &= String.Format("enIO {0}", enIO.ToString)
                strMsg &= ",  "
                strMsg &= String.Format("intAddressIndex {0}", intAddressIndex.ToString)
                strMsg &= ",  "
                strMsg &= String.Format("enBit {0}", enBit.ToString)
                strMsg &= ") - "
                strMsg &= String.Format("Subsystem {0}", m_nSubSystem)

                strHdr = String.Concat(strFunctionName, strMsg)

                ' Bit numbers outside 0 to 15 are reported before the API is called.
                If nBit < 0 Or nBit > 15 Then
                    strTemp = String.Format("{0}", "Invalid I/O bit number")
                    ThrowNE(strHdr, strTemp)
                End If

                Select Case nIOType
                    Case CInt(IOTypeEnum.Input)
                        ' Input addresses go to the API unchanged. CShort raises OverflowException
                        ' for an index above 32767 or below -32768, and that lands in the Catch
                        ' below.
                        nError = m_objApi.GetBit(PLC_IO_INPUT_BIT_MAJOR_INDEX, CShort(intAddressIndex), nBit, nvalue, NC_PLC)
                    Case CInt(IOTypeEnum.Output)
                        ' Output addresses are shifted down by 512 before the call, so output
                        ' address 520 reaches index 8. The parameter is ByVal, so the caller's
                        ' variable is not changed.
                        intAddressIndex -= 512
                        nError = m_objApi.GetBit(PLC_IO_OUTPUT_BIT_MAJOR_INDEX, CShort(intAddressIndex), nBit, nvalue, NC_PLC)
                    Case Else
                        strTemp = String.Format("Invalid I/O variable type: {0}", nIOType.ToString)
                        ThrowNE(strHdr, strTemp)
                End Select

                'Version 1.0.0.1, changed from API throwing error to API returning error code
                CheckErrorCode(nError, strHdr)

                ' Only 0 and 1 are mapped to a state. Any other value from the API is reported as
                ' an error rather than being taken as ON.
                If nvalue = 0 Then
                    enTemp = OnOffStateEnum.OFF
                ElseIf nvalue = 1 Then
                    enTemp = OnOffStateEnum.ON
                Else
                    strTemp = String.Format(String.Format("Invalid I/O return value {0}", nvalue.ToString))
                    ThrowNE(strHdr, strTemp)
                End If
            Catch ex As Exception
                ' If AllExceptionHandler returns, the function still returns enTemp. It holds
                ' whatever was assigned before the exception, or the enum's zero value if nothing
                ' was.
                blnErr = True
                AllExceptionHandler(strFunctionName, strMsg, ex)
            Finally

                ' The return value is logged on success and failure alike; blnErr tells LogMessage
                ' which case it was.
                strRet &= String.Format("Return: {0} ", enTemp)
                LogMessage(strFunctionName, strMsg, strRet, LoggingLevelEnum.logGet, blnErr)

            End Try

            ' Return value
            GetBitIO = enTemp

        End SyncLock

    End Function

    ''' <summary>
    ''' The GetWordIO function gets the I/O value of the word address designated in either the input or output area of the 
    ''' control system.
    ''' </summary>
    ''' <param name="enIO">The type of I/O to be processed (Input or Output)</param>
    ''' <param name="intAddressIndex"> Address of the word within the IO group (1 - based). </param>
    ''' <returns> Each bit of the returned integer (2 bytes) value represents whether an I/O point is ON or OFF 
    ''' (1= ON, 0 = OFF).</returns>
    ''' <remarks>
    ''' <para>Retrieving: In order for the GetWordIO() function to work, it needs to know both the type of 
    ''' I/O that will be processed and the I/O’s address. This infomation should be passed to the function from the variable 
    ''' pointer. </para>
    ''' <para>Returning values: Upon termination, the function returns the value found the designated I/O point(s). Each bit 
    ''' (in the returned integer) represents whether an I/O point is ON or OFF (ON=1, OFF=0).
    ''' </para>
    ''' <para>Enumerated Types: The GetWordIO function returns a four byte 32-bit value. API uses 2 byte type values 
    ''' so the .Net API uses Int32 type to handle two 2 byte type words.</para>
    ''' <para>Example code: MsgBox API.GetWordIO (enInput, 301)</para>
    ''' <para>To address the I/O area in bit units, input intAddressIndex value * 100H + Bit Position 
    ''' E.g.: For Bit Position 10, enter 10*100H+0AH to indicate Bit 0 of Address 10</para>
    ''' <para>The addressable I/O address of the machines depends on the types of machine.</para>
    ''' </remarks>
    Public Function GetWordIO(enIO As IOTypeEnum, intAddressIndex As Integer) As Integer
        ' Used to retrieve a Word-type value from the input or output area of the control system.

        Dim strMsg As String
        Dim strHdr As String
        Dim strTemp As String
        Dim strRet As String
        Dim nError As Short
        Dim nValue As Short
        Dim intValue As Integer
        Dim intIOType As Integer
        Dim blnErr As Boolean
        Dim strFunctionName As String


        SyncLock m_objBaseLock
            strMsg = ""
            strHdr = ""
            strRet = ""
            strTemp = ""
            strFunctionName = "GetWordIO"
            nValue = 0
            intValue = 0
            intIOType = enIO


            Try
                strMsg &= "("
                strMsg &= String.Format("enIO {0}", enIO.ToString)
                strMsg &= ",  "
                strMsg &= String.Format("intAddressIndex {0}", intAddressIndex.ToString)
                strMsg &= ") - "
                strMsg &= String.Format("Subsystem {0}", m_nSubSystem)

                strHdr = String.Concat(strFunctionName, strMsg)

                Select Case intIOType
                    Case IOTypeEnum.Input
                        ' Word reads use the same minus-512 shift for outputs as GetBitIO.
                        nError = m_objApi.GetSInt(PLC_IO_INPUT_WORD_MAJOR_INDEX, CShort(intAddressIndex), 0, nValue, NC_PLC)
                    Case IOTypeEnum.Output
                        intAddressIndex = intAddressIndex - 512

                        nError = m_objApi.GetSInt(PLC_IO_OUTPUT_WORD_MAJOR_INDEX, CShort(intAddressIndex), 0, nValue, NC_PLC)
                    Case Else
                        strTemp = String.Format("Invalid I/O variable type: {0}", intIOType.ToString)
                        ThrowNE(strHdr, strTemp)
                End Select

                'Version 1.0.0.1, changed from API throwing error to API returning error code
                CheckErrorCode(nError, strHdr)

                ' The API returns a signed 16-bit Short.
                intValue = nValue

                ' Negative results are moved into the unsigned range 0 to 65535, so each of the 16
                ' bits reads as one I/O point. For example, -1 becomes 65535 (all bits on) and
                ' -32768 becomes 32768.
                If intValue < 0 Then intValue = WORD_VALUE + intValue
            Catch ex As Exception
                blnErr = True
                AllExceptionHandler(strFunctionName, strMsg, ex)
            Finally

                strRet &= String.Format("Return: {0} ", intValue)
                LogMessage(strFunctionName, strMsg, strRet, LoggingLevelEnum.logGet, blnErr)

            End Try

            ' Return value
            GetWordIO = intValue

        End SyncLock

    End Function

    ''' <summary>
    ''' The GetLongWordIO function gets the I/O value of the long word address designated in either the input or 
    ''' output area of the control system.
    ''' </summary>
    ''' <param name="enIO">The type of I/O to be processed (Input or Output)</param>
    ''' <param name="intAddressIndex">Address of the long word within the IO group (1 - based). 
    ''' 1st bye address uses modulus of 100H.</param>
    ''' <returns> Each bit of the returned integer (2 bytes) value represents whether an I/O point is ON or OFF 
    ''' (1= ON, 0 = OFF) If the value is in minus, the program adds 4294967296 (FFFFFFFFH).</returns>
    ''' <remarks>
    ''' <para>This function is used to retrieve a Long Word-type value from the input or output area of the control system.</para>
    ''' <para>To address the I/O area in bit units, input intAddressIndex value * 100H + Bit Position. 
    ''' For example, For Bit Position 10, enter 10*100H+0AH to indicate Bit 0 of Address 10.</para>
    ''' <para>Example code: MsgBox API.GetLongWordIO (enInput, 3001)</para>
    ''' <para>The addressable I/O address of the machines depends on the types of machine.</para>
    ''' <para>The GetLongWordIO function returns a 32-bit value. So all 32 bits of the returned valued represent
    ''' the ON/OFF value to the 32 available I/O points.</para>
    ''' </remarks>
    Public Function GetLongWordIO(enIO As IOTypeEnum, intAddressIndex As Integer) As Long

        Dim strMsg As String
        Dim strHdr As String
        Dim strTemp As String
        Dim strRet As String
        Dim nError As Short
        Dim nValue As Integer
        Dim intValue As Long
        Dim intIOType As Integer
        Dim blnErr As Boolean
        Dim strFunctionName As String


        SyncLock m_objBaseLock
            strMsg = ""
            strHdr = ""
            strRet = ""
            strTemp = ""
            strFunctionName = "GetLongWordIO"
            nValue = 0
            intIOType = enIO

            Try
                strMsg &= "("
                strMsg &= String.Format("enIO {0}", enIO.ToString)
                strMsg &= ",  "
                strMsg &= String.Format("intAddressIndex {0}", intAddressIndex.ToString)
                strMsg &= ") - "
                strMsg &= String.Format("Subsystem {0}", m_nSubSystem)

                strHdr = String.Concat(strFunctionName, strMsg)


                Select Case intIOType
                    Case IOTypeEnum.Input
                        ' The long word is read as a signed 32-bit Integer.
                        nError = m_objApi.GetInt(PLC_IO_INPUT_LONG_WORD_MAJOR_INDEX, CShort(intAddressIndex), 0, nValue, NC_PLC)
                    Case IOTypeEnum.Output
                        intAddressIndex = intAddressIndex - 512

                        nError = m_objApi.GetInt(PLC_IO_OUTPUT_LONG_WORD_MAJOR_INDEX, CShort(intAddressIndex), 0, nValue, NC_PLC)
                    Case Else
                        strTemp = String.Format("Invalid I/O variable type: {0}", intIOType.ToString)
                        ThrowNE(strHdr, strTemp)
                End Select


                'Version 1.0.0.1, changed from API throwing error to API returning error code
                CheckErrorCode(nError, strHdr)

                intValue = nValue

                If nValue < 0 Then
                    ' Negative results are reinterpreted as unsigned, so the Long result lies in 0
                    ' to 4294967295; for example, -1 becomes 4294967295. LONG_WORD_VALUE is a Long, so
                    ' the addition is done in 64 bits and cannot overflow.
                    intValue = LONG_WORD_VALUE + nValue
                End If
            Catch ex As Exception
                blnErr = True
                AllExceptionHandler(strFunctionName, strMsg, ex)
            Finally
                strRet &= String.Format("Return: {0} ", intValue)
                LogMessage(strFunctionName, strMsg, strRet, LoggingLevelEnum.logGet, blnErr)

            End Try

            GetLongWordIO = intValue
        End SyncLock

    End Function

    ''' <summary>
    ''' The GetLabel function gets the label (name) of the I/O bit/word address designated in either the input or output 
    ''' area of the control system.
    ''' </summary>
    ''' <param name="objIOAddress">An object that contains the I/O information for which the label is desired. 
    ''' See the CIOAddress class for a definition of information required.</param>
    ''' <returns> The Label (name) of I/O address desired. If a label is not assigned to it, “*” is returned.</returns>
    ''' <remarks> 
    ''' <para>This function is used to retrieve a the label of an I/O point.</para>
    ''' <para>Example code:  MsgBox mobjAPI.CIO.GetLabel(CIO.GetIO("QDDW520"))</para>
    ''' <para>The addressable I/O address of the machines depends on the types of machine.</para> 
    ''' </remarks>
    Public Function GetLabel(objIOAddress As CIOAddress) As String

        Dim strMsg As String
        Dim strHdr As String
        Dim strTemp As String
        Dim strRet As String
        Dim nError As Short
        Dim intAddress As Integer
        Dim intBit As Integer
        Dim intSize As Integer
        Dim intIOType As Integer
        Dim strLabel As String
        Dim blnErr As Boolean
        Dim strPath As String
        Dim strFunctionName As String


        SyncLock m_objBaseLock
            strMsg = ""
            strHdr = ""
            strRet = ""
            strTemp = ""
            strFunctionName = "GetLabel"
            intIOType = 0
            strLabel = ""

            Try
                strMsg &= "("
                ' If objIOAddress is Nothing, the NullReferenceException here goes to the Catch,
                ' and strLabel is returned still empty.
                strMsg &= String.Format("objIOAddress {0}", objIOAddress.ToString)
                strMsg &= ") - "
                strMsg &= String.Format("Subsystem {0}", m_nSubSystem)

                intAddress = objIOAddress.Address
                intBit = objIOAddress.Bit
                intSize = objIOAddress.Size

                strPath = ""
                strPath = System.IO.Directory.GetCurrentDirectory()
                ' Inputs and outputs are looked up by different API calls. Address, bit and size
                ' are passed through as stored in objIOAddress.
                If objIOAddress.IOType = IOTypeEnum.Input Then
                    nError = m_objApi.GetInputLabel(intAddress, intBit, intSize, strLabel)
                ElseIf objIOAddress.IOType = IOTypeEnum.Output Then
                    nError = m_objApi.GetOutputLabel(intAddress, intBit, intSize, strLabel)
                Else
                    strTemp = String.Format(String.Format("Invalid I/O type value {0}", objIOAddress.IOType.ToString))
                    ThrowNE(strHdr, strTemp)
                End If

                strPath = System.IO.Directory.GetCurrentDirectory()
                'Version 1.0.0.1, changed from API throwing error to API returning error code
                Select Case nError
                    Case IO_Error.IO_DATAFILE_NOT_EXIST1
                        strTemp = String.Format(String.Format("{0}", "I/O data file not exist"))
                        ThrowNE(strHdr, strTemp)
                    Case IO_Error.IO_DATAFILE_NOT_EXIST2
                        strTemp = String.Format(String.Format("{0}", "I/O data file not exist"))
                        ThrowNE(strHdr, strTemp)
                    Case IO_Error.IO_INTERNALLABEL_INCORRECT
                        strTemp = String.Format(String.Format("{0}", "Invalid I/O label. Label is case-sensitive."))
                        ThrowNE(strHdr, strTemp)
                    Case IO_Error.IO_LABEL_NOT_EXIST
                        strTemp = String.Format(String.Format("{0}", "Lable does not exist"))
                        ThrowNE(strHdr, strTemp)
                End Select

            Catch ex As Exception
                blnErr = True
                AllExceptionHandler(strFunctionName, strMsg, ex)
            Finally

                strRet &= String.Format("Return: {0} ", strLabel)
                LogMessage(strFunctionName, strMsg, strRet, LoggingLevelEnum.logGet, blnErr)

            End Try

            GetLabel = strLabel

        End SyncLock

    End Function

    ''' <summary>
    ''' The GetIO retrieves I/O numbers from the label (name) you have assigned.
    ''' </summary>
    ''' <param name="strLabel">IO label (name) that is case sensitive ("ALRMOP1" and "alrmop1" have different labels). </param>
    ''' <returns> A CIOAdddress object containing the I/O information. If the specified IO label was not found, then 
    ''' it returns a CIOAdddress object without any initialization.</returns>
    ''' <remarks> 
    ''' <para>Each I/O point is defined in the Ladder Editor Module. 
    ''' Using the Ladder Editor module, you can assign a unique label to each I/O point.</para>
    ''' <para>Retrieving I/O: To retrieve I/O from the assigned label, just pass the assigned label to the GetIO function. 
    ''' Example code: API.GetIO ("QDDW520")</para>
    ''' <para>IO label (name) is case sensitive ("INPUT" and "Input" have different labels). </para>
    ''' </remarks>
    Public Function GetIO(strLabel As String) As CIOAddress

        Dim strMsg As String
        Dim strHdr As String
        Dim strTemp As String
        Dim strRet As String
        Dim nError As Short
        Dim nLength As Integer
        Dim objIOAddress As CIOAddress
        Dim strReturnedLabel As String
        Dim strAddress As String
        Dim strBit As String
        Dim blnErr As Boolean
        Dim strFunctionName As String

        SyncLock m_objBaseLock

            strMsg = ""
            strHdr = ""
            strRet = ""
            strTemp = ""
            strFunctionName = "GetIO"
            ' The object is created before the Try, so GetIO never returns Nothing, even when the
            ' lookup fails.
            objIOAddress = New CIOAddress
            strReturnedLabel = ""
            strAddress = ""
            strBit = ""

            Try


                ' In VB, comparing a string to Nothing with = is True for both Nothing and the
                ' empty string, so both are rejected here.
                If strLabel = Nothing Then
                    strTemp = String.Format("{0}", "Invalid label")
                    ThrowNE(strHdr, strTemp)
                End If
                strMsg &= "("
                strMsg &= String.Format("strLabel {0}", strLabel)
                strMsg &= ") - "
                strMsg &= String.Format("Subsystem {0}", m_nSubSystem)

                strHdr = String.Concat(strFunctionName, strMsg)

                ' On success the API returns the address form of the label in strReturnedLabel,
                ' which is parsed below.
                nError = m_objApi.GetIO(strLabel, strReturnedLabel)

                'Version 1.0.0.1, changed from API throwing error to API returning error code
                If nError <> 0 Then
                    ' Codes -1 and -2 are both reported as a missing data file. Codes -3 and -4
                    ' raise nothing, and the object is returned with the values it had on
                    ' construction.
                    If nError = -1 Then
                        Throw New Exception("IO data file not exist")
                    ElseIf nError = -2 Then
                        Throw New Exception("IO data file not exist")
                    ElseIf nError = -3 Then

                    ElseIf nError = -4 Then

                    Else
                        ThrowNE(strHdr, String.Format("Unknown error code: {0}", nError.ToString))
                    End If
                Else
                    ' These defaults are what the caller sees when the returned label does not
                    ' match one of the shapes parsed below. Address -1 means no address was read.
                    objIOAddress.IOType = IOTypeEnum.None
                    objIOAddress.Size = IOAddressSizeEnum.None
                    objIOAddress.Bit = BitsEnum.Bit_0
                    objIOAddress.Address = -1

                    ' The test finds "I" anywhere in the string and is checked before "Q", so a
                    ' label containing both is taken as an input. In either case the first
                    ' character is then dropped as the type prefix.
                    If strReturnedLabel.IndexOf("I", 0) <> -1 Then
                        objIOAddress.IOType = IOTypeEnum.Input
                    ElseIf strReturnedLabel.IndexOf("Q", 0) <> -1 Then
                        objIOAddress.IOType = IOTypeEnum.Output
                    Else
                        ThrowNE(strHdr, String.Format("Invalid I/O label: {0}", strReturnedLabel.ToString))
                    End If

                    If objIOAddress.IOType <> IOTypeEnum.None Then

                        'take off the first char of the returned label
                        strAddress = strReturnedLabel.Substring(1)
                        ' The size letter is matched anywhere in the rest of the string, in the
                        ' order X, W, D. The first character is then dropped as the size letter.
                        If strAddress.IndexOf("X", 0) <> -1 Then
                            objIOAddress.Size = IOAddressSizeEnum.Bit
                        ElseIf strAddress.IndexOf("W", 0) <> -1 Then
                            objIOAddress.Size = IOAddressSizeEnum.Word
                        ElseIf strAddress.IndexOf("D", 0) <> -1 Then
                            objIOAddress.Size = IOAddressSizeEnum.DWord
                        Else
                            objIOAddress.Size = IOAddressSizeEnum.None
                        End If

                        If objIOAddress.Size <> IOAddressSizeEnum.None Then

                            'take off the first char again
                            strAddress = strAddress.Substring(1)
                            If objIOAddress.Size = IOAddressSizeEnum.Bit Then
                                nLength = strAddress.IndexOf(".", 0)
                                ' A bit label without a "." is left unparsed, and Address stays
                                ' -1.
                                If nLength <> -1 Then
                                    'get bit number first
                                    strBit = strAddress.Substring(nLength + 1)

                                    ' Convert.ToInt32 raises FormatException for non-digit text,
                                    ' which is handled by the Catch below. The number is cast to
                                    ' BitsEnum without a range check.
                                    objIOAddress.Bit = CType(Convert.ToInt32(strBit, 10), BitsEnum)

                                    'take off the bit number part
                                    strBit = strAddress.Substring(0, nLength)
                                    objIOAddress.Address = Convert.ToInt32(strBit, 10)

                                End If
                            ElseIf objIOAddress.Size = IOAddressSizeEnum.Word Or objIOAddress.Size = IOAddressSizeEnum.DWord Then
                                nLength = strAddress.IndexOf(".", 0)
                                ' A word or double-word label that contains a "." is left
                                ' unparsed, and Address stays -1.
                                If nLength = -1 Then

                                    objIOAddress.Bit = BitsEnum.Bit_0
                                    objIOAddress.Address = Convert.ToInt32(strAddress, 10)
                                End If
                            End If
                        End If
                    End If
                End If

            Catch ex As Exception
                blnErr = True
                AllExceptionHandler(strFunctionName, strMsg, ex)
            Finally

                strRet &= String.Format("Return: {0} ", nLength)
                LogMessage(strFunctionName, strMsg, strRet, LoggingLevelEnum.logGet, blnErr)

            End Try

            ' Return value
            GetIO = objIOAddress

        End SyncLock

    End Function
End Class


''' <summary>
''' Holds one I/O point as IO type, size, address and bit. GetIO fills the first four, with Address
''' -1 meaning the address part of the label could not be parsed.
''' </summary>
Public Class CIOAddress
    Private m_intAddress As Integer
    Private m_enBit As BitsEnum
    Private m_enIOAddressSize As IOAddressSizeEnum
    Private m_enIOType As IOTypeEnum
    Private m_intValue As Long

    Public Property Address() As Integer
        Get
            Return m_intAddress
        End Get
        Set(ByVal value As Integer)
            m_intAddress = value
        End Set
    End Property

    Public Property Bit() As BitsEnum
        Get
            Return m_enBit
        End Get
        Set(ByVal value As BitsEnum)
            m_enBit = value
        End Set
    End Property

    Public Property Size() As IOAddressSizeEnum
        Get
            Return m_enIOAddressSize
        End Get
        Set(ByVal value As IOAddressSizeEnum)
            m_enIOAddressSize = value
        End Set
    End Property

    Public Property IOType() As IOTypeEnum
        Get
            Return m_enIOType
        End Get
        Set(ByVal value As IOTypeEnum)
            m_enIOType = value
        End Set
    End Property

    Public Property Value() As Long
        Get
            Return m_intValue
        End Get
        Set(ByVal value As Long)
            m_intValue = value
        End Set
    End Property

End Class

End Namespace
