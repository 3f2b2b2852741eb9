/*
 * Drives the Secure application through the static SecureWrap calls. Connect opens a link to the
 * configured address and port. Configure loads the protocol elements (driver, server, database,
 * credentials, instance) and the four data tags, sends them, and checks the response text. Probe
 * tests the link and retries while the reply says busy. GetMachineStatus reads the tags in
 * priority order to pick a machine state. Because SecureWrap is static, the connection is
 * process-wide; s_ConnectedId remembers which instance connected last so the finalizer only
 * disconnects for that one. Trace and error text leaves through two events.
 */
using Predator.CNCService.Plugins.Secure;
using Predator.CNCService.Plugins.State_Machines;
using System;
using System.Text;
using System.Threading;

namespace SecureGerberComponent.SecureGerberDevice
{
    /// <summary>
    /// Interface to the Secure Application.
    /// </summary>
    public class Device
    {
        #region Variables

        private readonly SecureGerberConfiguration m_Config;

        /// <summary>
        /// This shared counter hands out instance ids.
        /// </summary>
        private static int s_NextId;
        /// <summary>
        /// Holds the id of the instance that last called Connect, or 0 when it has been cleared by
        /// the finalizer.
        /// </summary>
        private static int s_ConnectedId;
        /// <summary>
        /// Interlocked.Increment gives every instance a distinct id starting at 1, so an id never
        /// equals the cleared value 0.
        /// </summary>
        private readonly int m_Id = Interlocked.Increment(ref s_NextId);

        #endregion

        #region Events

        public event EventHandler<DeviceErrorEventArg> UnderlyingLogError;
        public event EventHandler<DeviceErrorEventArg> UnderlyingTraceError;

        private void OnLogError(string message)
        {
            // With no subscriber the message is dropped.
            if (UnderlyingLogError != null)
            {
                UnderlyingLogError(this, new DeviceErrorEventArg(message));
            }
        }

        private void OnLogTrace(string message)
        {
            if (UnderlyingTraceError != null)
            {
                UnderlyingTraceError(this, new DeviceErrorEventArg(message));
            }
        }

        #endregion

        #region Constructors

        /// <summary>
        /// Creates a Secure Application Device
        /// </summary>
        /// <param name="config">A copy of the config.</param>
        public Device(ref SecureGerberConfiguration config)

        {
            // Keeps a reference to the caller's configuration object, so later changes to its
            // properties are seen on the next call.
            m_Config = config;
        }

        /// <summary>
        /// The finalizer disconnects too when this device made the latest connection, so a Disconnect
        /// call can also run on the finalizer thread after the device is dropped.
        /// </summary>
        ~Device()
        {
            // CompareExchange resets s_ConnectedId to 0 only if it still holds this id, in one
            // atomic step. If another instance connected later, this check fails and that
            // instance's connection is left alone.
            if (Interlocked.CompareExchange(ref s_ConnectedId, 0, m_Id) == m_Id)
            {
                SecureWrap.Disconnect();
            }
        }
        #endregion

        #region Methods

            /// <summary>
            /// Adds the protocol and data elements and passes a buffer to SecureWrap.Configure. It
            /// then decodes the reply as ASCII up to the first NUL. It returns false if the text
            /// contains the ConfigureFail marker, and otherwise returns the bool from SecureWrap.
            /// </summary>
            public bool Configure()
            {
            OnLogTrace(string.Format("Configuring with Gerber Types: {0}", m_Config.GerberType));
            MachineStatusDataElements();
            // The buffer is 32767 bytes (Int16.MaxValue), and the same number is passed as its
            // length.
            var responseBuffer = new byte[Int16.MaxValue];

            bool result = SecureWrap.Configure(responseBuffer, Int16.MaxValue);

            // This blocks the calling poll thread for five seconds after every configure call.
            System.Threading.Thread.Sleep(TimeSpan.FromSeconds(5));

            // decode byte[] to string
            string response = Encoding.ASCII.GetString(responseBuffer);
                // need to cut off the redundant characters
            response = response.Substring(0, response.IndexOf('\0'));

            OnLogTrace(string.Format("Configuring result: {0}", response));

            // A failure marker in the reply text wins even when SecureWrap.Configure returned
            // true.
            if (response.Contains(ProbeStatus.ConfigureFail)) { return false; }

            return result;
        }

        /// <summary>
        /// Protocol elements are added first, then the data tags whose responses GetMachineStatus
        /// and ProgramNumber read back by key.
        /// </summary>
        private void MachineStatusDataElements()
        {
            // Add the Host, and Database into the buffer to pass to Secure Application.
            SecureWrap.AddProtocolElement(RequestTags.Driver);
            // Passes the configured Address exactly as stored.
            SecureWrap.AddProtocolElement("SRVR", m_Config.Address);

            // The comparison ignores case, so any other value, including an empty one, selects the
            // C200MT database tag.
            if (m_Config.GerberType.ToLower() == "paragon")
            {
                SecureWrap.AddProtocolElement(RequestTags.ParagonDatabaseName);
            }
            else
            {
                SecureWrap.AddProtocolElement(RequestTags.C200MTDatabaseName);
            }

            SecureWrap.AddProtocolElement("UID", m_Config.UserName);
            // The Password property hands over the decoded value.
            SecureWrap.AddProtocolElement("PWD", m_Config.Password);
            SecureWrap.AddProtocolElement("INSTANCE", m_Config.Instance);

            // Add the TAGS that are used by the MachineStatus
            SecureWrap.AddDataElement(RequestTags.Cycling);
            // Paused, EmergencyStop, ProgramNumber and Cycling are the four tags later read back
            // through GetResponse.
            SecureWrap.AddDataElement(RequestTags.Paused);
            SecureWrap.AddDataElement(RequestTags.EmergencyStop);
            SecureWrap.AddDataElement(RequestTags.ProgramNumber);
        }



        /// <summary>
        /// The count argument tracks busy retries. Tracing Probe(0): each busy reply sleeps 3 s and
        /// calls with count + 1, so calls 0, 1 and 2 probe, and the call with 3 returns false
        /// without probing. At most three probes and 9 s of sleep happen before giving up.
        /// </summary>
        public bool Probe(int count = 0)
        {
            if (count == 3) { return false; }

            // Only the first element of the returned array is inspected below.
            var response = SecureWrap.Probe();

            if (response == null)
            {
                OnLogTrace("Probe result: NULL");
                return false;
            }

            OnLogTrace(string.Format("Probe result: {0}", response));

            // ProbeOK is checked first, so it wins over any other marker in the same text.
            if (response[0].Contains(ProbeStatus.ProbeOK)) { return true; }

            // These checks are separate ifs, so a reply with several markers logs one trace for
            // each.
            if (response[0].Contains(ProbeStatus.SocketError)) { OnLogTrace("Socket error on probe, unable to creare a socket."); }
            if (response[0].Contains(ProbeStatus.ConnectionRefused)) { OnLogTrace("The peer computer actively refused the connection, Usually because SecureGerber is not listening on the port."); }
            if (response[0].Contains(ProbeStatus.ConnectionError)) { OnLogTrace("The request was not actively refused, but failed for another reason."); }
            if (response[0].Contains(ProbeStatus.AuthenticationError)) { OnLogTrace("A Connection was established but the Secure Applicaion authentication protocol failed."); }
            if (response[0].Contains(ProbeStatus.ProbeError)) { OnLogTrace("Authentication completed, but the Probe failed for some other reason."); }
            if (response[0].Contains(ProbeStatus.Busy))
            {
                OnLogTrace(string.Format("Probe failed as busy. Delaying and probing again up to a max of 3 times. Attempt: {0}",
                    count));

                Thread.Sleep(3000);
                return Probe(count + 1);
            }

            // A reply with no OK or busy marker ends as failure.
            return false;
        }

        public void Disconnect()
        {
            SecureWrap.Disconnect();
        }

        public ConnectionResult Connect()
        {
            // Uses the Address and Port from the configuration directly.
            bool connection = SecureWrap.Connect(m_Config.Address, m_Config.Port);
            // The id is recorded whether or not the connect succeeded.
            Interlocked.Exchange(ref s_ConnectedId, m_Id);

            // This code needs to wait 1 second after the connect to give the Secure Application
            // a chance to change the MachineStatus DataElement to MachineStatus = 20
            System.Threading.Thread.Sleep(TimeSpan.FromSeconds(1));

            OnLogTrace(string.Format("Connect result: {0}", connection));

            // A false connect becomes a failure result carrying "Unable to connect", which the
            // terminal logs.
            if (!connection)
            {
                return new ConnectionResult("Unable to connect");
            }
            return new ConnectionResult();
        }

        #region Tags

        /// <summary>
        /// Reads the tag by key and parses the lowercased, trimmed text as a bool. It succeeds only
        /// if GetResponse returned true, the quality equals ProbeQuality.Current and the parse
        /// worked. For example, " True " with current quality gives Success(true), while "1" fails
        /// to parse and gives Failure.
        /// </summary>
        private RequestResult<bool> IsEmergencyStop()
        {
            string value;
            string quality;
            bool response = SecureWrap.GetResponse(RequestTags.EmergencyStop.Key,
                                                        out value, out quality);

            bool emergencyStop;
            bool parseResult = bool.TryParse(value.ToLower().Trim(), out emergencyStop);

            if (response && quality == ProbeQuality.Current)
            {
                if (parseResult)
                {
                    return RequestResult<bool>.Success(emergencyStop);
                }
            }
            return RequestResult<bool>.Failure("Unable to get the Emergency Stop status");
        }

        /// <summary>
        /// Uses the same read pattern as IsEmergencyStop, for the Cycling tag.
        /// </summary>
        private RequestResult<bool> isCycling()
        {
            string value;
            string quality;
            bool response = SecureWrap.GetResponse(RequestTags.Cycling.Key,
                                                        out value, out quality);

            bool cycleStart;
            bool parseResult = bool.TryParse(value.ToLower().Trim(), out cycleStart);

            if (response && quality == ProbeQuality.Current)
            {
                if (parseResult)
                {
                    return RequestResult<bool>.Success(cycleStart);
                }
            }

            return RequestResult<bool>.Failure("Unable to get the Cycling status");
        }

        /// <summary>
        /// Uses the same read pattern as IsEmergencyStop, for the Paused tag.
        /// </summary>
        private RequestResult<bool> isPaused()
        {
            string value;
            string quality;
            bool response = SecureWrap.GetResponse(RequestTags.Paused.Key,
                                                        out value, out quality);

            bool pausedStatus;
            bool parseResult = bool.TryParse(value.ToLower().Trim(), out pausedStatus);

            if (response && quality == ProbeQuality.Current)
            {
                if (parseResult)
                {
                    return RequestResult<bool>.Success(pausedStatus);
                }
            }

            return RequestResult<bool>.Failure("Unable to get the Paused status");
        }

        /// <summary>
        /// The text is returned unparsed and may be blank, which the terminal treats as no program.
        /// </summary>
        public RequestResult<string> ProgramNumber()
        {
            string value;
            string quality;
            bool response = SecureWrap.GetResponse(RequestTags.ProgramNumber.Key, out value, out quality);

            if(response && quality == ProbeQuality.Current)
            {
                return RequestResult<string>.Success(value);
            }
            return RequestResult<string>.Failure("Unable to get the Program Number");
        }

        /// <summary>
        /// Checks run in a fixed priority order: emergency stop gives Alarm, paused (only when
        /// EnablePaused is on) gives Paused, cycling gives Cycling, and anything else gives
        /// Offline. A failed read is only traced and counts as false, so this method always returns
        /// Success. For example, a failed e-stop read, paused false and cycling true gives Cycling.
        /// The alarm item is always null.
        /// </summary>
        public RequestResult<Tuple<MachineState, IAlarm>> GetMachineStatus()
        {
            RequestResult<bool> result = IsEmergencyStop();
            if (result.isFailure)
            {
                OnLogTrace("Emergency Stop request was a failure.");
            }
            else
            {
                OnLogTrace("Emergency Stop request was a success.");
                OnLogTrace(string.Format("Emergency Stop result: {0}", result.Result));
            }

            // isSuccess is tested first, because Result on a failure holds default(false).
            if (result.isSuccess && result.Result)
            {
                return RequestResult<Tuple<MachineState, IAlarm>>.Success(new Tuple<MachineState, IAlarm>(MachineState.Alarm, null));
            }

            RequestResult<bool> paused = isPaused();
            if (paused.isFailure)
            {
                OnLogTrace("Paused Status request was a failure.");
            }
            else
            {
                OnLogTrace("Paused Status request was a success.");
                OnLogTrace(string.Format("Paused Status result: {0}", paused.Result));
            }

            // With EnablePaused off, a paused machine falls through to the cycling check.
            if (paused.isSuccess && paused.Result && m_Config.MachineStatus.EnablePaused)
            {
                return RequestResult<Tuple<MachineState, IAlarm>>.Success(new Tuple<MachineState, IAlarm>(MachineState.Paused, null));
            }

            RequestResult<bool> cycleStart = isCycling();
            if (cycleStart.isFailure)
            {
                OnLogTrace("Cycling Status request was a failure.");
            }
            else
            {
                OnLogTrace("Cycling Status request was a success.");
                OnLogTrace(string.Format("Cycling Status result: {0}", cycleStart.Result));
            }

            if (cycleStart.isSuccess && cycleStart.Result)
            {
                return RequestResult<Tuple<MachineState, IAlarm>>.Success(new Tuple<MachineState, IAlarm>(MachineState.Cycling, null));
            }

            // This is reached when no tag reported true, including when every read failed.
            return RequestResult<Tuple<MachineState, IAlarm>>.Success(new Tuple<MachineState, IAlarm>(MachineState.Offline, null));
        }

        #endregion

        #endregion
    }
}
