using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.Structures
{
    /// <summary>
    /// Information for an IO Address.
    /// </summary>
    public struct IOAddress
    {
        /// <summary>
        /// IO address type. Input or Output
        /// </summary>
        public IOTypeEnum enIOType;

        /// <summary>
        /// Size/Length of the IO address. bit, word or Dword
        /// </summary>
        public IOAddressSizeEnum enSize;

        /// <summary>
        /// The number/address of the IO signal. 17 means M1700 for bits and ES1700 for words.
        /// </summary>
        public int Address;

        /// <summary>
        /// Bit number of the bit.  0 to 15. This field is only valid for bit reading/writing.
        /// </summary>
        public BitsEnum Bit;

        /// <summary>
        /// State of the signal.  bit is applicable.
        /// </summary>
        public long Value;
    }

    /// <summary>
    /// As a struct, each field defaults to 0 until set.
    /// </summary>
    public struct MagazineProperty
    {
        public int PotPerMagazine;
        public int StartingPotNumber;
        public int EndingPotNumber;
    }

    /// <summary>
    /// Structure used in the Get Pot Tool Type method.
    /// This structure consist of two fields, the first field is the
    /// ToolNo, which is a variable, where it will return the tool number in the
    /// indexed pot number. Where the second field consist of tool type where it
    /// will return a string that specify the type of tool in the specified pot
    /// number.
    /// </summary>
    public struct ToolProperty
    {
        /// <summary>
        /// Tool Number
        /// </summary>
        public int intToolNo;

        /// <summary>
        /// Tool Kind
        /// </summary>
        public string strToolKind;
    }
}
