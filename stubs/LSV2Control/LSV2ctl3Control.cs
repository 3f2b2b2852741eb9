// Stand-in for the LSV2 ActiveX control, the link to the controller that 002 AxLSV2ctl3 wraps: no controller and no
// ActiveX here. What the controller reports is a text file, LSV2_CONTROL_FILE (default LSV2Control.txt), read on every
// call, one "key=value" a line, # starts a comment:
//   IPAddress=<address>    the controller's address; Connect to another one fails (no such line: any address)
//   <type>=<answer>        ReceiveDNCInfo(type, ...), e.g. "1=4: Automatic", "2=7: Idle", "4=TNC:\PROG\PART1.H (12)",
//                          "6=182: Hardware fault", "10=<text of the current error>"
//   VersionNC=..., VersionOCX=..., VersionOPT=..., VersionPLC=..., VersionSIK=..., VersionTNC=...
// Connect fails when the file is missing; a query while connected that finds no file raises ConnectionLost.
using System;
using System.Collections.Generic;
using System.IO;
using LSV2CTRL_3Lib;

namespace LSV2Control
{
    public class LSV2ctl3Control : LSV2ctl3
    {
        private bool m_Connected;

        public string IPAddress { get; set; }
        /// <summary>
        /// Reading a version goes through Answer like any query. It is empty while disconnected,
        /// and a missing file ends the connection and raises ConnectionLost.
        /// </summary>
        public string VersionNC => Answer("VersionNC");
        public string VersionOCX => Answer("VersionOCX");
        public string VersionOPT => Answer("VersionOPT");
        public string VersionPLC => Answer("VersionPLC");
        public string VersionSIK => Answer("VersionSIK");
        public string VersionTNC => Answer("VersionTNC");

        public bool Connect()
        {
            Dictionary<string, string> data = Load();
            string address;
            // The address check is an exact string comparison with the trimmed value from the
            // file. A host name, or spaces around IPAddress, therefore fails to connect.
            m_Connected = data != null && (!data.TryGetValue("IPAddress", out address) || address == IPAddress);
            return m_Connected;
        }

        public bool DisConnect()
        {
            bool wasConnected = m_Connected;
            m_Connected = false;
            return wasConnected;
        }

        /// <summary>
        /// InfoPara is ignored; the answer depends on Type alone.
        /// </summary>
        public string ReceiveDNCInfo(short Type, int InfoPara) => Answer(Type.ToString());

        private string Answer(string key)
        {
            if (!m_Connected) return string.Empty;
            Dictionary<string, string> data = Load();
            if (data == null)
            {
                // The flag is cleared before ConnectionLost runs, on the caller's thread inside
                // the query. A handler that calls Connect can therefore connect again once the
                // file is back.
                m_Connected = false;
                ConnectionLost?.Invoke();
                return string.Empty;
            }
            string value;
            return data.TryGetValue(key, out value) ? value : string.Empty;
        }

        private static Dictionary<string, string> Load()
        {
            // A relative path, the default included, is resolved against the current directory.
            string path = Environment.GetEnvironmentVariable("LSV2_CONTROL_FILE") ?? "LSV2Control.txt";
            if (!File.Exists(path)) return null;
            var data = new Dictionary<string, string>();
            foreach (string line in File.ReadAllLines(path))
            {
                int index = line.IndexOf('=');
                // A key given twice keeps its last value. "#" counts only as the very first
                // character, so an indented comment line that contains "=" is read as a key.
                if (index > 0 && !line.StartsWith("#")) data[line.Substring(0, index).Trim()] = line.Substring(index + 1).Trim();
            }
            return data;
        }

        public event _DLSV2ctl3Events_ConnectionLostEventHandler ConnectionLost;
        /// <summary>
        /// Only ConnectionLost is raised here; these events never fire.
        /// </summary>
        public event _DLSV2ctl3Events_DSPDataReceivedEventHandler DSPDataReceived;
        public event _DLSV2ctl3Events_DSPMsgReceivedEventHandler DSPMsgReceived;
        public event _DLSV2ctl3Events_EventReceivedEventHandler EventReceived;
        public event _DLSV2ctl3Events_MsgErrorReceivedEventHandler MsgErrorReceived;
        public event _DLSV2ctl3Events_NCMsgReceivedEventHandler NCMsgReceived;
        public event _DLSV2ctl3Events_PLCMsgReceivedEventHandler PLCMsgReceived;
        public event _DLSV2ctl3Events_PLCStatusReceivedEventHandler PLCStatusReceived;
        public event _DLSV2ctl3Events_TransferCompletedEventHandler TransferCompleted;

        // What the monitoring does not use: no controller here to do it.
        public bool ActivateProgram(string ProgramName) => throw new NotSupportedException();
        public bool Backup(short Mode, string FileName, string Source) => throw new NotSupportedException();
        public bool BreakTransfer() => throw new NotSupportedException();
        public bool ChangeDir(string PathName) => throw new NotSupportedException();
        public bool CopyFile(string FileName, string NewFileName) => throw new NotSupportedException();
        public bool DeleteDir(string PathName) => throw new NotSupportedException();
        public bool DeleteFile(string FileName) => throw new NotSupportedException();
        public bool Extract(short Mode, string FileName, string Source, string Target) => throw new NotSupportedException();
        public string GetDirData(short Type) => throw new NotSupportedException();
        public string GetFileData(string FileName, short Type) => throw new NotSupportedException();
        public bool Login(string KeyWord) => throw new NotSupportedException();
        public bool Logout(string KeyWord) => throw new NotSupportedException();
        public bool MakeDir(string PathName) => throw new NotSupportedException();
        public bool OpenChatWindow(short Left, short Top, short Columns, short Rows, short Font, short Flags, string Caption) => throw new NotSupportedException();
        public bool ProtectFile(string FileName, short Type) => throw new NotSupportedException();
        public int ReceiveDSPData(short Channel, string ParaString, ref short DataBuffer) => throw new NotSupportedException();
        public int ReceiveDSPDataRaw(short Channel, string ParaString, ref short DataBuffer) => throw new NotSupportedException();
        public bool ReceiveFile(string FileName, string NewFileName) => throw new NotSupportedException();
        public bool ReceiveLogFile(string FileName, DateTime StartDate, DateTime EndDate) => throw new NotSupportedException();
        public string ReceiveMachineConstants(string Names) => throw new NotSupportedException();
        public string ReceiveMemBlock(short Type, short Address, short Count) => throw new NotSupportedException();
        public bool ReceiveScreen(string FileName) => throw new NotSupportedException();
        public string ReceiveTableLine(string FileName, string SQLQuery, int StartLine) => throw new NotSupportedException();
        public bool ReConnect() => throw new NotSupportedException();
        public bool RenameFile(string FileName, string NewFileName) => throw new NotSupportedException();
        public bool Restore(short Mode, string FileName, string Selection) => throw new NotSupportedException();
        public bool RunProgram(string ProgramName, short RunMode) => throw new NotSupportedException();
        public bool SetEventMask(short Mode, short Class, short EventId, short Sender, short Priority, string Type) => throw new NotSupportedException();
        public bool SetFileTime(string FileName, DateTime FileTime) => throw new NotSupportedException();
        public bool SetOverride(short Type, int Value) => throw new NotSupportedException();
        public bool SetPreset(int PresetEntry, string PositionMC, string PositionWC, string BaseRotation) => throw new NotSupportedException();
        public bool TestConnection(short Mode) => throw new NotSupportedException();
        public bool TransmitChatText(string Text) => throw new NotSupportedException();
        public bool TransmitDSPString(short Channel, string CommandString) => throw new NotSupportedException();
        public bool TransmitFile(string FileName, string NewFileName) => throw new NotSupportedException();
        public bool TransmitGraphicsCommand(short Command, short ServerPort) => throw new NotSupportedException();
        public bool TransmitKeycode(int Keycode) => throw new NotSupportedException();
        public bool TransmitMachineConstants(string Names, string Values, int ExecutionFlags) => throw new NotSupportedException();
        public bool TransmitMemBlock(short Type, short Address, string MemTable) => throw new NotSupportedException();
        public bool TransmitPlcCommand(int Command) => throw new NotSupportedException();
        public bool TransmitPlcString(string DataString) => throw new NotSupportedException();
        public bool TransmitSysCommand(int Command) => throw new NotSupportedException();
        public void LogInformation(string InfoString) => throw new NotSupportedException();
        public void AboutBox() => throw new NotSupportedException();
    }
}
