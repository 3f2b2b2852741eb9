/*
 * Manages one machine link through static SecureWrap calls, so every Device instance works against
 * whatever state SecureWrap keeps. A caller constructs the device with an address and port. It
 * calls Connect, which connects and adds the protocol element. It then calls SetChannel and the
 * Set...Request methods to register data elements, and Configure, which adds the
 * system-information and status elements before SecureWrap.Configure runs. Reads then fetch each
 * element by key through GetResponse. Most accept a value only when the call succeeds, the quality
 * equals ProbeQuality.Current and the text parses. GetMachineStatus combines the alarm count,
 * program status and, optionally, feed hold and operation mode into one MachineState. A static
 * instance count makes the finalizer disconnect SecureWrap only when the last instance goes.
 */
using Predator.CNCService.Plugins.Secure;
using Predator.CNCService.Plugins.State_Machines;
using System;
using System.Collections.Generic;
using System.Text;
using System.Threading;

namespace SecureSiemensComponent.SecureSiemensDevice
{
    public class Device
    {
        private string m_IPAddress;
        private UInt32 m_Port;
        private UInt32 m_Channel;
        private bool m_AllowOperationRequest;
        private bool m_AllowFeedholdRequest;
        /// <summary>
        /// This counts Device instances constructed and not yet finalized, across all instances. It
        /// is changed only through Interlocked because finalizers run on the finalizer thread, not
        /// the caller's.
        /// </summary>
        private static int s_LiveDevices;

        public event System.EventHandler<DeviceErrorEventArg> UnderlyingLogError;
        public event System.EventHandler<DeviceErrorEventArg> UnderlyingTraceError;

        /// <summary>
        /// The null check skips raising the event when nothing is subscribed.
        /// </summary>
        void OnLogError(string message)
        {
            if (UnderlyingLogError != null)
            {
                UnderlyingLogError(this, new DeviceErrorEventArg(message));
            }
        }

        /// <summary>
        /// Trace messages are raised through the event named UnderlyingTraceError, not
        /// UnderlyingLogError.
        /// </summary>
        void OnLogTrace(string message)
        {
            if (UnderlyingTraceError != null)
            {
                UnderlyingTraceError(this, new DeviceErrorEventArg(message));
            }
        }


        public Device(string ipAddress, UInt32 port)
        {
            Interlocked.Increment(ref s_LiveDevices);
            m_IPAddress = ipAddress;
            m_Port = port;
            OnLogTrace($"Device created with IP: {ipAddress}, Port: {port}");
        }

        /// <summary>
        /// The finalizer disconnects SecureWrap, which is static, only when the last live Device
        /// is collected.
        /// </summary>
        ~Device()
        {
            // Decrement returns the new count. For example, with two devices, the first finalized
            // leaves 1 and does nothing; the second reaches 0 and disconnects.
            if (Interlocked.Decrement(ref s_LiveDevices) == 0)
            {
                SecureWrap.Disconnect();
            }
        }

        /// <summary>
        /// Configures the connection. 
        /// </summary>
        /// <returns></returns>
        public bool Configure()
        {
            // These elements are added before SecureWrap.Configure is called.
            // MachineStatusDataElements formats its key with m_Channel, so SetChannel must come
            // first.
            SetSystemInformationDataElements();
            MachineStatusDataElements();

            // The buffer size is 32767 bytes, and that same length is passed to Configure as the
            // room it may write into.
            byte[] buff = new byte[short.MaxValue];

            bool result = SecureWrap.Configure(buff, short.MaxValue);

            // This blocks the calling thread for 5 seconds after Configure returns, before the
            // buffer is read.
            System.Threading.Thread.Sleep(TimeSpan.FromSeconds(5));

            // The whole buffer is decoded, then trailing NUL bytes are trimmed. For example, if 20
            // bytes were written, the remaining 32747 zero bytes drop out of the logged text.
            string output = ASCIIEncoding.ASCII.GetString(buff).TrimEnd('\0');

            string message = $"Configuring result: {output}";

            OnLogTrace(message);

            return result;
        }

        /// <summary>
        /// The channel is only stored here. It is inserted later by string.Format into the partial
        /// keys and values, so the spindle override, spindle load, feed rate and program status
        /// requests and reads use whatever channel was set when they run, or 0 if it was never set.
        /// </summary>
        public void SetChannel(UInt32 channel)
        {
            OnLogTrace($"Configuring with channel: {channel}");
            m_Channel = channel;
        }

        public void SetFeedHoldRequest()
        {
            OnLogTrace($"Configuring request to include Feedhold: '{RequestTags.FeedHoldMode.Value}'");

            SecureWrap.AddDataElement(RequestTags.FeedHoldMode);
            // This flag makes GetMachineStatus read the feed-hold element, so it should only be
            // set once the element has been added.
            m_AllowFeedholdRequest = true;
        }
        public void SetOperationRequest()
        {
            OnLogTrace($"Configuring request to include Operation Mode: '{RequestTags.OperationMode.Value}'");

            SecureWrap.AddDataElement(RequestTags.OperationMode);
            // This flag makes GetMachineStatus read the operation mode and use it in the state
            // decision.
            m_AllowOperationRequest = true;
        }
        public void SetFeedRateOverrideRequest()
        {
            OnLogTrace($"Configuring request to include FeedrateOverride: '{RequestTags.FeedrateOverride.Value}'");

            SecureWrap.AddDataElement(RequestTags.FeedrateOverride);
        }
        public void SetSpindleSpeedRequest()
        {
            OnLogTrace($"Configuring request to include SpindleSpeed: '{RequestTags.SpindleSpeed.Value}'");

            SecureWrap.AddDataElement(RequestTags.SpindleSpeed);
        }

        public void SetSpindleOverrideRequest()
        {
            // The channel is put into the value's placeholder. The key is passed unformatted, and
            // the type code is "STR".
            string spindleOverrideValue = string.Format(RequestTags.SpindleOverridePartial.Value, m_Channel);

            OnLogTrace($"Configuring request to include SpindleOverride: '{spindleOverrideValue}'");

            SecureWrap.AddDataElement(RequestTags.SpindleOverridePartial.Key, spindleOverrideValue, "STR");
        }

        public void SetSpindleLoadRequest()
        {
            string spindleLoadValue = string.Format(RequestTags.SpindleLoadPartial.Value, m_Channel);

            OnLogTrace($"Configuring request to include SpindleLoad: '{spindleLoadValue}'");


            // This is the same pattern as spindle override: a channel-formatted value, the raw key
            // and type "STR".
            SecureWrap.AddDataElement(RequestTags.SpindleLoadPartial.Key, spindleLoadValue, "STR");
        }

        public void SetPartRequest()
        {
            OnLogTrace($"Configuring request to include PartCount: '{RequestTags.ActualParts.Value}'");

            SecureWrap.AddDataElement(RequestTags.ActualParts);
        }
        public void SetProgramNameRequest()
        {
            OnLogTrace($"Configuring request to include Program name: '{RequestTags.ProgramName.Value}'");

            SecureWrap.AddDataElement(RequestTags.ProgramName);
        }

        public void SetFeedRateRequest()
        {
            string commandedFeedrateValue = string.Format(RequestTags.CommandedFeedratePartial.Value, m_Channel);

            OnLogTrace($"Configuring request to include Feedrate: '{commandedFeedrateValue}'");

            SecureWrap.AddDataElement(RequestTags.CommandedFeedratePartial.Key, commandedFeedrateValue, "STR");
        }


        /// <summary>
        /// The alarm count and program status are always added through Configure, because
        /// GetMachineStatus reads both on every call.
        /// </summary>
        private void MachineStatusDataElements()
        {
            OnLogTrace($"Configuring request to include CNC Alarm Count: '{RequestTags.CNCAlarmCount.Value}'");

            SecureWrap.AddDataElement(RequestTags.CNCAlarmCount);
            string programStatusValue = string.Format(RequestTags.ProgramStatusPartial.Value, m_Channel);

            OnLogTrace($"Configuring request to include Program Status: '{programStatusValue}'");

            SecureWrap.AddDataElement(RequestTags.ProgramStatusPartial.Key, programStatusValue, "STR");
        }

        public bool Probe()
        {
            // A null result gives false. Otherwise only the first entry is checked, and it counts
            // as success if it contains the ProbeOK text anywhere.
            string[] result = SecureWrap.Probe();
            if (result == null)
            {
                OnLogTrace($"Probe result: NULL");
                return false;
            }

            OnLogTrace($"Probe result: {result[0]}");


            if (result[0].Contains(ProbeStatus.ProbeOK))
            { return true; }
            else
            { return false; }
        }

        public ResponseStatusEnum GetResponseStatus(out string status, out string message)
        {
            // The qualifier output of SecureWrap is discarded; only the status and message reach
            // the caller.
            return SecureWrap.GetResponseStatus(out string qualifier, out status, out message);
        }

        public void Disconnect()
        {
            SecureWrap.Disconnect();
        }

        public ConnectionResult Connect()
        {
            // This connects, then waits 5 seconds, then adds the protocol element. Either failure
            // returns a ConnectionResult carrying a message, and success uses the parameterless
            // constructor.
            bool connectResult = SecureWrap.Connect(m_IPAddress, m_Port);

            System.Threading.Thread.Sleep(TimeSpan.FromSeconds(5));

            OnLogTrace($"Connect result: {connectResult}");

            if (!connectResult)
            {
                return new ConnectionResult("Unable to connect");
            }

            connectResult = SecureWrap.AddProtocolElement(RequestTags.Protocol);

            if (!connectResult)
            {
                return new ConnectionResult("Unable to set server");
            }

            return new ConnectionResult();
        }

        void SetSystemInformationDataElements()
        {
            SecureWrap.AddDataElement(RequestTags.Brand);
            SecureWrap.AddDataElement(RequestTags.Version);
            SecureWrap.AddDataElement(RequestTags.AccessLevel);
            SecureWrap.AddDataElement(RequestTags.SpindleCount);
            SecureWrap.AddDataElement(RequestTags.NumberMachineAxes);
        }

        public void AddDataElement(string key, string tag)
        {
            OnLogTrace($"Adding Data element {key} with tag {tag}");
            // Caller-supplied elements are added with type code "c", unlike the "STR" used for
            // channel-formatted elements.
            SecureWrap.AddDataElement(key, tag, "c");
        }
        public RequestResult<string> GetDataElement(string key)
        {
            // Unlike the other reads, the quality is ignored here: any successful GetResponse
            // returns the raw value.
            bool result = SecureWrap.GetResponse(key, out string value, out string quality);

            if (result)
            {
                return RequestResult<string>.Success(value);
            }
            else
            { return RequestResult<string>.Failure($"Failed to get data element {key}"); }
        }

        /// <summary>
        /// This builds one line per readable element in the form "key: 'value' - 'quality'"
        /// followed by CRLF. Failed elements are skipped, so the result is Success even when the
        /// text is empty.
        /// </summary>
        public RequestResult<string> GetSystemInformation()
        {
            string systemInfo = string.Empty;
            List<string> entriesToGet = new List<string>()
            {
                RequestTags.Brand.Key,
                RequestTags.Version.Key,
                RequestTags.AccessLevel.Key,
                RequestTags.SpindleCount.Key,
                RequestTags.NumberMachineAxes.Key
            };

            string value;
            string quality;
            bool result;
            foreach (var item in entriesToGet)
            {
                result = SecureWrap.GetResponse(item, out value, out quality);
                if (result)
                { systemInfo += $"{item}: '{value}' - '{quality}'\r\n"; }
            }

            return RequestResult<string>.Success(systemInfo);

        }
        /// <summary>
        /// Reads whether there is an alarm
        /// </summary>
        /// <returns>Failed request if there is a failure to create the service request or process response</returns>
        private RequestResult<bool> IsAlarm()
        {
            // The value is trimmed and parsed before success is checked, so a non-numeric value
            // reports a parse failure even if the call itself failed. A count of 1 or more means
            // alarm. For example, " 3 " gives true and "0" gives false.
            bool success = SecureWrap.GetResponse(RequestTags.CNCAlarmCount.Key, out string value, out string quality);

            value = value.Trim().ToLower();

            int intValue = 0;
            if (!Int32.TryParse(value, out intValue))
            {
                return RequestResult<bool>.Failure($"Unable to parse the alarm status: {value}");
            }
            if (success && quality == ProbeQuality.Current)
            {
                return RequestResult<bool>.Success(intValue >= 1);
            }
            return RequestResult<bool>.Failure($"Unable to get the alarm status"); ;
        }

        private RequestResult<bool> IsFeedHold()
        {
            // Only the exact text "1" after trimming means feed hold; "0", "2" or "true" all give
            // false.
            bool success = SecureWrap.GetResponse(RequestTags.FeedHoldMode.Key, out string value, out string quality);

            if (success && quality == ProbeQuality.Current)
            { return RequestResult<bool>.Success(value.Trim() == "1"); }

            return RequestResult<bool>.Failure("Unable to get the feedhold status");
        }

        private RequestResult<int> ProgramStatus()
        {
            // Both the key and the registered value use the channel placeholder; here the key is
            // formatted.
            string key = string.Format(RequestTags.ProgramStatusPartial.Key, m_Channel);

            bool success = SecureWrap.GetResponse(key, out string value, out string quality);

            // The parse runs regardless of the outcome, but its result is used only when the call
            // succeeded and the quality is Current.
            bool parseSuccess = Int32.TryParse(value, out int program);

            //The "quality" check is found in the Siemens API source. This check ensures that the program status given is what is actually happening.
            if (success && quality == ProbeQuality.Current)
            {
                if (parseSuccess)
                { return RequestResult<int>.Success(program); }
            }
            return RequestResult<int>.Failure("Unable to get the program status");
        }
        private RequestResult<int> OperationMode()
        {
            bool success = SecureWrap.GetResponse(RequestTags.OperationMode.Key, out string value, out string quality);

            // An operation mode of 0, 1 or 2 decides a state in GetMachineStatus; other numbers
            // fall through to the program status.
            bool parseSuccess = Int32.TryParse(value, out int operationMode);

            if (success && quality == ProbeQuality.Current)
            {
                if (parseSuccess)
                { return RequestResult<int>.Success(operationMode); }
            }

            return RequestResult<int>.Failure("Unable to get the Operation mode");
        }
        public RequestResult<double> FeedrateOverride()
        {
            bool success = SecureWrap.GetResponse(RequestTags.FeedrateOverride.Key, out string value, out string quality);

            // Double.TryParse uses the current culture, so the decimal separator expected depends
            // on the thread's culture.
            bool parseSuccess = Double.TryParse(value, out double feedRateOverride);

            if (success && quality == ProbeQuality.Current)
            {
                if (parseSuccess)
                { return RequestResult<double>.Success(feedRateOverride); }
            }
            return RequestResult<double>.Failure("Unable to get the feedrate override");
        }
        public RequestResult<int> Feedrate()
        {
            string key = string.Format(RequestTags.CommandedFeedratePartial.Key, m_Channel);

            bool success = SecureWrap.GetResponse(key, out string value, out string quality);

            // The feed rate must be an integer; a value such as "1200.5" fails Int32.TryParse and
            // returns Failure.
            bool parseSuccess = Int32.TryParse(value, out int feedRate);

            if (success && quality == ProbeQuality.Current)
            {
                if (parseSuccess)
                { return RequestResult<int>.Success(feedRate); }
            }
            return RequestResult<int>.Failure("Unable to get the feedrate");
        }

        public RequestResult<int> SpindleSpeed()
        {
            bool success = SecureWrap.GetResponse(RequestTags.SpindleSpeed.Key, out string value, out string quality);

            bool parseSuccess = Int32.TryParse(value, out int spindleSpeed);

            if (success && quality == ProbeQuality.Current)
            {
                if (parseSuccess)
                { return RequestResult<int>.Success(spindleSpeed); }
            }
            return RequestResult<int>.Failure("Unable to get the spindle speed");
        }
        public RequestResult<double> SpindleSpeedOverride()
        {
            // The key is formatted with m_Channel, matching the value registered by
            // SetSpindleOverrideRequest.
            string key = string.Format(RequestTags.SpindleOverridePartial.Key, m_Channel);

            bool success = SecureWrap.GetResponse(key, out string value, out string quality);

            bool parseSuccess = Double.TryParse(value, out double spindleSpeedOverride);

            if (success && quality == ProbeQuality.Current)
            {
                if (parseSuccess)
                { return RequestResult<double>.Success(spindleSpeedOverride); }
            }
            return RequestResult<double>.Failure("Unable to get the spindle override");
        }

        public RequestResult<double> SpindleLoad()
        {
            string key = string.Format(RequestTags.SpindleLoadPartial.Key, m_Channel);

            // The key is formatted with m_Channel; the value is parsed as a double, like the
            // override.
            bool success = SecureWrap.GetResponse(key, out string value, out string quality);

            bool parseSuccess = Double.TryParse(value, out double loadValue);

            if (success && quality == ProbeQuality.Current)
            {
                if (parseSuccess)
                {
                    return RequestResult<double>.Success(loadValue);
                }
            }
            return RequestResult<double>.Failure("Unable to get the spindle load");
        }
        public RequestResult<int> Parts()
        {
            bool success = SecureWrap.GetResponse(RequestTags.ActualParts.Key, out string value, out string quality);

            //see note in ProgramStatus about quality check
            bool parseSuccess = Int32.TryParse(value, out int parts);

            if (success && quality == ProbeQuality.Current)
            {
                if (parseSuccess)
                { return RequestResult<int>.Success(parts); }
            }
            return RequestResult<int>.Failure("Unable to get the part count");
        }
        public RequestResult<string> ProgramName()
        {
            // The text is transformed before quality is checked. For example, "_N_MY_PROG_MPF"
            // first loses "_N_" to give "MY_PROG_MPF", and every remaining underscore then becomes
            // a dot: "MY.PROG.MPF".
            bool success = SecureWrap.GetResponse(RequestTags.ProgramName.Key, out string value, out string quality);

            // remove the _N_ prefix and convert the remaining _ to a ., wild but works.
            string programName = value.Replace("_N_", string.Empty).Replace('_', '.');

            //see note in ProgramStatus about quality check
            if (success && quality == ProbeQuality.Current)
            {
                return RequestResult<string>.Success(programName);
            }

            return RequestResult<string>.Failure("Unable to get the program name");
        }

        /// <summary>
        /// A failed program status, feed hold or operation mode read aborts with Failure. A failed
        /// alarm read does not, and the decision simply continues without it.
        /// </summary>
        public RequestResult<Tuple<MachineState, IAlarm>> GetMachineStatus()
        {
            RequestResult<bool> alarmResult = IsAlarm();

            if (!alarmResult.isSuccess)
                OnLogTrace("Alarm request was a failure.");
            else
            {
                OnLogTrace("Alarm request was a success.");
                OnLogTrace($"Alarm result: {alarmResult.Result}");
            }

            //If there's an alarm, set it to alarm and don't perform a request for the rest of the fields. The machine is inalarm.
            if (alarmResult.isSuccess && alarmResult.Result == true)
            {
                OnLogTrace($"Alarm result: {alarmResult.Result}");
                // Only the Alarm state carries alarm information, built from two empty strings and
                // 0; every other state returns null for it.
                return RequestResult<Tuple<MachineState, IAlarm>>.Success(new Tuple<MachineState, IAlarm>(MachineState.Alarm, new BasicAlarmInformation("", "", 0)));
            }

            //Get the Program Status to determine if running, stopped, etc.
            RequestResult<int> programStatus = ProgramStatus();
            if (programStatus.isSuccess)
            {
                OnLogTrace("Program Status request was a success.");
                OnLogTrace($"Program Status result: {programStatus.Result}");
            }
            else
            {
                OnLogTrace("Program Status request was a failure.");
                return RequestResult<Tuple<MachineState, IAlarm>>.Failure("Program status request failure.");
            }

            // This stays null when feed hold is not allowed. The later checks test the flag first,
            // and && short-circuits before Result is read.
            RequestResult <bool> feedHoldResult = null;
            
            //If feedholdrequest is allowed, test if feedholdis true. Else feedHoldResult is null.
            if (m_AllowFeedholdRequest)
            {
                feedHoldResult = IsFeedHold();
                if (feedHoldResult.isSuccess)
                {
                    OnLogTrace("Feedhold request was a success.");
                    OnLogTrace($"Feedhold request result: {feedHoldResult.Result}");
                }
                else
                {
                    OnLogTrace("Feedhold request was a failure.");
                    return RequestResult<Tuple<MachineState, IAlarm>>.Failure("feedhold request failure.");
                }
            }

            // The same null-with-flag guard as feed hold applies here.
            RequestResult<int> operationMode = null;
            //Request Operation mode to test if in stop mode. Must be allowed to request.
            if (m_AllowOperationRequest)
            {
                operationMode = OperationMode();
                if (operationMode.isSuccess)
                {
                    OnLogTrace("Operation mode request was a success.");
                    OnLogTrace($"Operation mode result: {operationMode.Result}");
                }
                else
                {
                    OnLogTrace("Operation mode request failed.");
                    return RequestResult<Tuple<MachineState, IAlarm>>.Failure("Operation mode failure.");
                }
            }
            
            //If MDI.
            if (m_AllowOperationRequest && operationMode.Result == 1)
            {
                return RequestResult<Tuple<MachineState, IAlarm>>.Success(new Tuple<MachineState, IAlarm>(MachineState.Manual, null));
            }
            //If manual.
            if (m_AllowOperationRequest && operationMode.Result == 0)
            {
                return RequestResult<Tuple<MachineState, IAlarm>>.Success(new Tuple<MachineState, IAlarm>(MachineState.Setup, null));
            }
            //Return feedhold status.
            if (m_AllowFeedholdRequest && feedHoldResult.Result == true)
            {
                return RequestResult<Tuple<MachineState, IAlarm>>.Success(new Tuple<MachineState, IAlarm>(MachineState.Paused, null));
            }
            //Other statuses are returned according to the Siemens help. 
            //Idle
            if (programStatus.Result == 1)
            {
                return RequestResult<Tuple<MachineState, IAlarm>>.Success(new Tuple<MachineState, IAlarm>(MachineState.Idle, null));
            }
            //Ready
            if (programStatus.Result == 3)
            {
                return RequestResult<Tuple<MachineState, IAlarm>>.Success(new Tuple<MachineState, IAlarm>(MachineState.Idle, null));
            }
            // Is running.
            if (programStatus.Result == 2)
            {
                return RequestResult<Tuple<MachineState, IAlarm>>.Success(new Tuple<MachineState, IAlarm>(MachineState.Processing, null));
            }
            //If stop mode
            if (m_AllowOperationRequest && operationMode.Result == 2)
            {
                return RequestResult<Tuple<MachineState, IAlarm>>.Success(new Tuple<MachineState, IAlarm>(MachineState.Stopped, null));
            }
            //Otherwise, return offline.
            return RequestResult<Tuple<MachineState, IAlarm>>.Success(new Tuple<MachineState, IAlarm>(MachineState.Offline, null));
        }
    }
}
