/*
 * Computes a 16-bit CRC over a byte array one byte per step from a 256-entry lookup table,
 * starting from 0; the static constructor fills the table before ComputeChecksum first runs.
 */
namespace TextFileComponent {
   static class CRC16 {
      const ushort m_Polynomial = 0xA001;
      static readonly ushort[] table = new ushort[256];

      public static ushort ComputeChecksum( byte[] bytes ) {
         ushort crc = 0;
         for ( int i = 0; i < bytes.Length; ++i ) {
            byte index = (byte)(crc ^ bytes[i]);
            crc = (ushort)((crc >> 8) ^ table[index]);
         }
         return crc;
      }

      static CRC16() {
         ushort value;
         ushort temp;
         for ( ushort i = 0; i < table.Length; ++i ) {
            value = 0;
            temp = i;
            for ( byte j = 0; j < 8; ++j ) {
               // Shifts right, so bits go least significant first, XORing in the polynomial when
               // the low bits of value and data differ.
               if ( ((value ^ temp) & 0x0001) != 0 ) {
                  value = (ushort)((value >> 1) ^ m_Polynomial);
               } else {
                  value >>= 1;
               }
               temp >>= 1;
            }
            table[i] = value;
         }
      }
   }
}
