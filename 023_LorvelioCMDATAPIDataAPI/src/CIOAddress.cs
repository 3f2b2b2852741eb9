/*
 * Holds one resolved I/O address, with its bit, size and type, plus the value read.
 * CIO.LabelToIOAddress fills the address parts and CIO.GetIO sets Value.
 */
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CIOAddress
	{
		private int m_intAddress;

		private BitsEnum m_enBit;

		private IOAddressSizeEnum m_enSize;

		private IOTypeEnum m_enIOType;

		private long m_intValue;

		public CIOAddress()
		{
			this.m_intAddress = 0;
			this.m_enBit = BitsEnum.Bit_0;
			this.m_enIOType = IOTypeEnum.None;
			this.m_enSize = IOAddressSizeEnum.None;
			this.m_intValue = 0L;
		}

		public int Address { get; set; }

		public BitsEnum Bit { get; set; }

		public IOAddressSizeEnum Size { get; set; }

		public IOTypeEnum IOType { get; set; }

		public long Value { get; set; }
	}
}
