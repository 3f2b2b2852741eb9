// Stand-in for the monitoring host's library (the host is not part of this repository): the types the "Secure"
// plug-ins (036-040) use with SecureWrap, their link to the shop-floor agent.
namespace Predator.CNCService.Plugins.Secure
{
    /// <summary>A protocol or data element: the key the plug-in reads it back by, and the value (or tag) sent.</summary>
    public class RequestTag
    {
        public RequestTag(string key, string value)
        {
            Key = key;
            Value = value;
        }

        public string Key { get; private set; }
        public string Value { get; private set; }
    }

    /// <summary>Marks the agent puts in a probe's status text (the first probe line) and in a configure answer.</summary>
    public static class ProbeStatus
    {
        public const string ProbeOK = "PROBE_OK";
        public const string Busy = "BUSY";
        public const string Fail = "FAIL";
        public const string ProbeFail = "PROBE_FAIL";
        public const string ProbeError = "PROBE_ERROR";
        public const string ConfigureFail = "CONFIGURE_FAIL";
        public const string SocketError = "SOCKET_ERROR";
        public const string ConnectionRefused = "CONNECTION_REFUSED";
        public const string ConnectionError = "CONNECTION_ERROR";
        public const string AuthenticationError = "AUTHENTICATION_ERROR";
    }

    /// <summary>The quality of a value read from the machine; other qualities are the agent's own text.</summary>
    public static class ProbeQuality
    {
        public const string Current = "CURRENT";
    }

    /// <summary>
    /// What GetResponseStatus tells about the last probe. The plug-ins were written against several versions of the
    /// library, so every name they use is here; names that mean one status share its value.
    /// </summary>
    public enum ResponseStatusEnum
    {
        OK = 0,

        // The probe failed (busy, failed ...): the status text says how.
        NoSecureObject = 1,
        NoProcessObject = NoSecureObject,
        Null = NoSecureObject,

        MemoryError = 2,
        MemorySize = MemoryError,
        NoMemory = MemoryError,

        FailedException = 3,
        E = FailedException,
        ErrorException = FailedException,
        Exception = FailedException,

        // No probe answer to report.
        NullPointer = 4,
        NoStatus = NullPointer,

        // The agent holds no configuration.
        ConfigurationFail = 5,
        Configure = ConfigurationFail,
        ProbeBadResult = ConfigurationFail,
        NoBackend = ConfigurationFail,
    }
}
