/*
 * Holds the connection settings for a server and writes them as INI-style text to a stream. The
 * constructor fills in defaults, and callers adjust the properties before calling Save. Save
 * builds a [z32] section holding the address and a [server] section holding the port and
 * visibility. It then writes the whole text in one call as ASCII bytes. Encoding or write errors
 * make Save return false instead of throwing.
 */
using System;
using System.Linq;
using System.IO;
using System.Net;

namespace PelveZo.EPS
{
    public class EPSConfigurationINI
    {

        public Stream SaveStream { get; set; } = null;
        public IPAddress CNCAddress { get; set; } = null;
        public uint PortNumber { get; set; } = 0;
        public bool Visible { get; set; } = false;

        public EPSConfigurationINI( Stream saveStream = null )
        {
            this.Visible = false;
            // A null argument becomes Stream.Null, so Save can still write without a null check,
            // and the bytes are discarded.
            if (saveStream == null)
            {
                SaveStream = Stream.Null;
            }
            else
            {
                SaveStream = saveStream;
            }
            byte[] address = new byte[4];
            address[0] = 127;
            address[1] = 0;
            address[2] = 0;
            address[3] = 1; //127.0.0.1
            CNCAddress = new IPAddress(address);
            PortNumber = 4060;
        }

        public bool Save()
        {
            System.Text.StringBuilder Buffer = new System.Text.StringBuilder();
            Buffer.AppendLine("[z32]");
            Buffer.AppendLine("");
            Buffer.AppendLine("; IP address of Z32.");
            Buffer.AppendLine("");
            // This runs outside the try, so a null CNCAddress makes Save throw instead of
            // returning false.
            Buffer.AppendLine(String.Format("ip = {0}", this.CNCAddress.ToString()));
            Buffer.AppendLine("");
            Buffer.AppendLine("[server]");
            Buffer.AppendLine("");
            Buffer.AppendLine("; Server port.");
            Buffer.AppendLine(";");
            Buffer.AppendLine("; Default = 4060");
            Buffer.AppendLine("; Valid values 4060 to 4064");
            Buffer.AppendLine("");
            Buffer.AppendLine(String.Format("portnumber = {0}", this.PortNumber.ToString()));
            Buffer.AppendLine("");
            Buffer.AppendLine("; Server interface visibility");
            Buffer.AppendLine(";");
            Buffer.AppendLine("; Default = true");
            Buffer.AppendLine("");
            // bool.ToString gives "True" or "False"; lowering the case writes "true" or "false".
            Buffer.AppendLine(String.Format("visible = {0}", this.Visible.ToString().ToLower()));

            byte[] ToSave;
            try
            {
                // With ASCII encoding, any character outside that range is written as '?'.
                ToSave = System.Text.Encoding.ASCII.GetBytes(Buffer.ToString());
                SaveStream.Write(ToSave, 0, ToSave.Count());
            }
            catch
            {
                // Any exception from encoding or writing, such as a closed or read-only stream, is
                // turned into a false result.
                return false;
            }
            return true;
        }
    }
}
