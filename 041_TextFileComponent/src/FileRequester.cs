/*
 * Returns only the text added to a local file or a URL since the previous call. GetLatestContent
 * takes the file path when File.Exists is true for ResourceLocation, otherwise it downloads the
 * URL. Both paths keep a read offset and a CRC16 of the first 256 bytes between calls; when that
 * fingerprint changes, the offset goes back to 0 and the whole resource is returned again. Any
 * exception on either path yields an empty string.
 */
using System;
using System.Linq;
using System.Text;
using System.IO;
using System.Net;
using Predator.Net;

namespace TextFileComponent {
   /// <summary>
   /// This class handles checking to see if a file or URL has changed and contains methods to retreive the new, unread text
   /// to make sure no text is missed in between plugin poll times.
   /// </summary>
   public class FileRequester {
      public string ResourceLocation { get; set; }
      public int RequestTimeout { get; set; }
      /// <summary>
      /// A byte offset into the file on the file path, but a character count of the downloaded
      /// string on the web path.
      /// </summary>
      long m_LastReadLocation = 0;
      readonly int m_MinimumFingerprintSize = 256;
      /// <summary>
      /// Stays null until a fingerprint has been taken; files need at least 256 bytes, web text
      /// more than 256.
      /// </summary>
      ushort? m_FingerprintHash = null;

      public FileRequester() {
         ResourceLocation = string.Empty;
         // In seconds; the web client gets it multiplied by 1000.
         RequestTimeout = 5;
      }

      public string GetLatestContent() {
         string data = string.Empty;
         try {
            if ( !File.Exists( ResourceLocation ) ) {
               data = TryWebRequest();
            } else {
               data = TryFileRequest();
            }
         } catch {
            return string.Empty;
         }

         return data;
      }

      private string TryFileRequest() {
         long fileFingerprintSize = new FileInfo( ResourceLocation ).Length;
         ushort? fileFingerprintHash = null;
         if ( fileFingerprintSize >= m_MinimumFingerprintSize ) {
            fileFingerprintHash = GenerateFingerprint( ResourceLocation );
         }

         // The first fingerprint seen is adopted without resetting the offset.
         if ( m_FingerprintHash == null && fileFingerprintHash != null ) {
            m_FingerprintHash = fileFingerprintHash;
         }

         // A changed fingerprint, or null because the file fell below 256 bytes, restarts from 0;
         // e.g. a file rewritten with a different start is returned in full.
         if ( m_FingerprintHash != null ) {
            if ( fileFingerprintHash != m_FingerprintHash ) {
               m_FingerprintHash = fileFingerprintHash;
               m_LastReadLocation = 0;
            }
         }

         StringBuilder text = new StringBuilder();
         using ( FileStream s = File.OpenRead( ResourceLocation ) ) {
            s.Seek( m_LastReadLocation, SeekOrigin.Begin );
            long Length = s.Length - s.Position;
            long BytesRead = 0;

            // Length is recomputed after each read, so bytes appended while reading are picked up
            // too; each chunk is decoded as UTF-8 separately.
            while ( BytesRead < Length && Length != 0 ) {
               byte[] buffer = new byte[Length];
               BytesRead += s.Read( buffer, 0, (int)Length );
               Length = s.Length - s.Position;
               text.Append( System.Text.Encoding.UTF8.GetString( buffer ) );

            }
            m_LastReadLocation = s.Position;
         }
         return text.ToString();
      }

      private ushort? GenerateFingerprint( string resourceLocation ) {
         ushort? fingerprint = null;
         try {
            byte[] buffer = new byte[m_MinimumFingerprintSize];
            int size = 0;
            using ( FileStream s = File.OpenRead( resourceLocation ) ) {
               size = s.Read( buffer, 0, m_MinimumFingerprintSize );
            }

            // A read shorter than 256 bytes gives no fingerprint.
            if ( size != m_MinimumFingerprintSize ) {
               return null;
            }
            fingerprint = CRC16.ComputeChecksum( buffer );
         } catch {
            return null;
         }
         return fingerprint;
      }

      private string TryWebRequest() {
         string entry = GetWebContentThreeTries();

         ushort? fileFingerprintHash = null;
         // When all three tries fail, state is left untouched.
         if ( entry == string.Empty ) {
            return string.Empty;
         }

         int fileFingerprintSize = System.Text.Encoding.UTF8.GetByteCount( entry );
         if ( fileFingerprintSize > m_MinimumFingerprintSize ) {
            byte[] buffer = new byte[m_MinimumFingerprintSize];
            Array.Copy( System.Text.Encoding.UTF8.GetBytes( entry ), buffer, m_MinimumFingerprintSize );
            fileFingerprintHash = CRC16.ComputeChecksum( buffer );
         }

         if ( m_FingerprintHash == null && fileFingerprintHash != null ) {
            m_FingerprintHash = fileFingerprintHash;
         }

         if ( m_FingerprintHash != null ) {
            if ( fileFingerprintHash != m_FingerprintHash ) {
               m_FingerprintHash = fileFingerprintHash;
               m_LastReadLocation = 0;
            }
         }

         //Sanity check if the web page has been edited, and it doesn't have the backlog anymore.
         if ( m_LastReadLocation > entry.Length ) {
            m_LastReadLocation = 0;
         }

         // E.g. offset 100 and a 150-character page returns the last 50 characters and stores 150.
         string unreadText = entry.Substring( (int)m_LastReadLocation, (int)(entry.Length - m_LastReadLocation) );
         m_LastReadLocation = entry.Length;
         return unreadText;
      }

      private string GetWebContentThreeTries() {
         int failures = 0;
         // Up to three attempts; an exception or a whitespace-only reply uses up one attempt, and
         // only a reply with non-whitespace text is returned.
         for ( int i = 0; i < 3; i++ ) {
            try {
               string entry;
               using ( Predator.Net.WebClient client = new Predator.Net.WebClient( RequestTimeout * 1000 ) ) {
                  entry = client.DownloadString( ResourceLocation );
               }
               if ( entry.Trim() != string.Empty ) {
                  return entry;
               }
            } catch ( WebException err ) {
               if ( err.Status == WebExceptionStatus.Timeout ) {
                  continue;
               } else {
                  failures++;
               }
            } catch ( Exception ) {
               failures++;
            }
         }
         return string.Empty;
      }
   }
}
