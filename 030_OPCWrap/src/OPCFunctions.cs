/*
 * Wraps four stdcall exports of a native DLL, which take ANSI strings and a short machine ID, and
 * turns each short return code into a typed enum. Each public method calls its export once, except
 * ReadTag, which may call twice. It sends codes outside the range its enum covers to UnknownError
 * and casts the rest. ReadTag also decodes the byte buffer the DLL fills into a string. The class
 * keeps no state of its own; callers pass the machine ID to every method.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;

namespace OPCWrap
{
    /// <summary>
    /// UnknownError holds 0, the same value as NotConnected, so the two compare equal.
    /// </summary>
    public enum IsConnectedResult : int
    {
        Connected = 1,
        NotConnected = 0,
        ServerNameNotRegistered = -1,
        UnknownError = 0
    }
    /// <summary>
    /// The aliases give second names to the same codes, and UnknownError holds -1, as
    /// IDNotRegistered does.
    /// </summary>
    public enum DisconnectResult : int
    {
        Successful = 1,
        ServerWasNotConnected = 0,
        IDNotRegistered = -1,
        ErrorRemovingGroup = -2,
        UnknownError = -1,
        OK = Successful,
        ServerNotConnected = ServerWasNotConnected,
        MachineNotRegistered = IDNotRegistered,
        CannotRemoveGroup = ErrorRemovingGroup
    }
    public enum ConnectResult : int
    {
        Successful = 1,
        ServerNotFound = -1,
        UnableToAddGroup = -2,
        UnableToInitializeCallbacks = -3,
        UnknownError = -2,
        Failed = ServerNotFound,
        ConnectedOnLastAttempt = Successful
    }
    /// <summary>
    /// ReadTag returns UnknownError for a code of 2, so it never returns AlsoSuccessful or
    /// ValueUnchanged.
    /// </summary>
    public enum ReadTagResult : int
    {
        AlsoSuccessful = 2,
        Successful = 1,
        IDNotRegistered = -1,
        TagNameIsEmpty = -2,
        UnableToAddItemToGroup = -3,
        UnableToReadInitialValue = -4,
        BufferSizeExceeded = -5,
        UnknownError = -4,
        OK = Successful,
        ValueUnchanged = AlsoSuccessful,
        MachineNotRegistered = IDNotRegistered,
        MachineNameEmpty = TagNameIsEmpty,
        CannotAddItemToGroup = UnableToAddItemToGroup,
        CannotReadInitialValue = UnableToReadInitialValue
    }
    public class OPCFunctions
    {
        [DllImport("POPCDriver.dll", EntryPoint = "Connect", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        private static extern short DLLConnect(short machineID, string serverName);
        [DllImport("POPCDriver.dll", EntryPoint = "Disconnect", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        private static extern short DLLDisconnect(short machineID);
        [DllImport("POPCDriver.dll", EntryPoint = "ReadTag", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        private static extern short DLLReadTag(short machineID, string TagName, [MarshalAs(UnmanagedType.LPArray)] 			byte[] Value);
        [DllImport("POPCDriver.dll", EntryPoint = "IsConnected", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        private static extern short DLLIsConnected(short machineID);
        public static ConnectResult Connect(short machineID, string serverName)
        {
            short result = DLLConnect(machineID, serverName);

            // Any code outside -3..1 returns UnknownError, which holds -2 as UnableToAddGroup does.
            if (result <= -4 || result >= 2)
                return ConnectResult.UnknownError;

            return (ConnectResult)result;
        }

        public static DisconnectResult Disconnect(short machineID)
        {
            short result = DLLDisconnect(machineID);

            // Codes -1..1 pass through; for example, -3 becomes UnknownError, which is -1.
            if (result <= -2 || result >= 2)
                return DisconnectResult.UnknownError;

            return (DisconnectResult)result;
        }

        public static ReadTagResult ReadTag(short machineID, string tagName, ref string value)
        {
            // The first read uses 512 bytes; only a -5 result leads to the larger retry.
            var buffer = new byte[512];
            short result = DLLReadTag(machineID, tagName, buffer);
            // Value is cleared here, so it stays empty when UnknownError is returned; error codes
            // from -5 to -1 still decode the buffer.
            value = string.Empty;

            // Increase the buffer size if there are too many characters.
            if (result == (short)ReadTagResult.BufferSizeExceeded)
            {
                // The read is retried once, and a second -5 is returned as is.
                buffer = new byte[short.MaxValue];
                result = DLLReadTag(machineID, tagName, buffer);
            }

            // Codes -5..1 pass; anything else returns UnknownError, which holds -4 as
            // UnableToReadInitialValue does.
            if (result >= (short)ReadTagResult.AlsoSuccessful || result <= -6)
                return ReadTagResult.UnknownError;

            // The whole buffer is decoded, and the text is then cut at the first null byte.
            var s = Encoding.UTF8.GetString(buffer);

            // Remove the terminating null char and trim the string.
            value = s.Substring(0, s.IndexOf('\0')).Trim();

            return (ReadTagResult) result;
        }

        public static IsConnectedResult IsConnected(short machineID)
        {
            var result = DLLIsConnected(machineID);

            // Codes -1..1 pass through; a code of 5 becomes UnknownError, which equals 0 and so
            // reads as NotConnected.
            if (result >= 2 || result <= -2)
                return IsConnectedResult.UnknownError;

            return (IsConnectedResult)result;
        }
    }
}
