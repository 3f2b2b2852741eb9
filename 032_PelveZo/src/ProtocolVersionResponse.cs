/*
 * Parses the reply to the connection handshake, five pipe-separated fields, into a validity flag
 * and a protocol version string. QualadorDevice.Connect builds one from the first socket reply and
 * fails the connection unless isVersionValid is true.
 */
using System;
using System.Collections.Generic;

namespace PelveZo
{
    public class ProtocolVersionResponse
    {
        #region Fields
        private string m_HandShakeResponse;
        #endregion

        #region Constructor
        public ProtocolVersionResponse(string handShakeResponse)
        {
            // Set before parsing so the property is never null, even though each rejecting branch
            // also clears it.
            ProtocolVersion = string.Empty;
            m_HandShakeResponse = handShakeResponse;
            ParseHandShake();
        }
        #endregion

        #region Private Methods
        private void ParseHandShake()
        {
            if (string.IsNullOrWhiteSpace(m_HandShakeResponse))
            {
                isVersionValid = false;
                ProtocolVersion = string.Empty;
                return;
            }

            // Example: "1|2.3 |PROTOCOL VERSION||" splits into "1", "2.3 ", "PROTOCOL VERSION", ""
            // and "", so the count is five, field 0 is "1", field 2 matches exactly, and the
            // version becomes "2.3" after Trim.
            List<string> split = new List<string>(m_HandShakeResponse.Split('|'));
            if (split.Count != 5)
            {
                isVersionValid = false;
                ProtocolVersion = string.Empty;
                return;
            }

            if (split[0] != "1")
            {
                isVersionValid = false;
                ProtocolVersion = string.Empty;
                return;
            }

            if (split[2] != "PROTOCOL VERSION")
            {
                isVersionValid = false;
                ProtocolVersion = string.Empty;
                return;
            }

            isVersionValid = true;
            ProtocolVersion = split[1].Trim();
        }
        #endregion

        #region Properties
        public string ProtocolVersion { get; private set; }
        public bool isVersionValid { get; private set; }
        #endregion
    }
}
