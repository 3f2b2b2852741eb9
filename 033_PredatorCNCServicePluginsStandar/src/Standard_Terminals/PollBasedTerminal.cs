using System;
using System.Threading;

namespace Predator.CNCService.Plugins.Standard_Terminals
{
    /// <summary>
    /// A terminal that polls its device: the host loads settings and connects; the protocol starts polling, and
    /// ProtocolPoll runs on a background thread every PollTimeoutInMilliSeconds, one poll at a time, until
    /// StopPolling. An exception from a poll is logged through LogError and polling goes on.
    /// </summary>
    public abstract class PollBasedTerminal : ITerminal
    {
        private readonly object m_PollLock = new object();
        private Thread m_PollThread;
        private ManualResetEvent m_StopSignal;

        protected PollBasedTerminal()
        {
            PollTimeoutInMilliSeconds = 1000;
        }

        /// <summary>Milliseconds between the end of one poll and the start of the next.</summary>
        public uint PollTimeoutInMilliSeconds { get; set; }

        public bool Enterprise { get; set; }

        public event EventHandler<DeviceLogEventArgs> MessageReceived;
        public event EventHandler<DeviceLogEventArgs> LogError;
        public event EventHandler<DeviceLogEventArgs> LogTrace;

        public bool LoadSettings(DeviceConfig config)
        {
            return ProtocolLoadSettings(config);
        }

        public bool Connect()
        {
            return ProtocolConnect();
        }

        public bool Disconnect()
        {
            return ProtocolDisconnect();
        }

        public bool isResponding()
        {
            return isProtocolResponding();
        }

        public bool isEnterprise()
        {
            return Enterprise;
        }

        protected abstract bool isProtocolResponding();
        protected abstract void ProtocolPoll();
        protected abstract bool ProtocolLoadSettings(DeviceConfig config);
        protected abstract bool ProtocolConnect();
        protected abstract bool ProtocolDisconnect();

        /// <summary>Starts the poll thread; the first poll runs at once. Does nothing while polling.</summary>
        protected void StartPolling()
        {
            lock (m_PollLock)
            {
                if (m_PollThread != null)
                {
                    return;
                }
                var stop = new ManualResetEvent(false);
                m_StopSignal = stop;
                m_PollThread = new Thread(() => PollLoop(stop)) { IsBackground = true, Name = GetType().Name + " poll" };
                m_PollThread.Start();
            }
        }

        /// <summary>Stops the poll thread after the poll in progress, if any, has ended.</summary>
        protected void StopPolling()
        {
            Thread thread;
            lock (m_PollLock)
            {
                thread = m_PollThread;
                if (thread == null)
                {
                    return;
                }
                m_StopSignal.Set();
                m_PollThread = null;
            }
            if (thread != Thread.CurrentThread)
            {
                thread.Join();
            }
        }

        private void PollLoop(ManualResetEvent stop)
        {
            do
            {
                try
                {
                    ProtocolPoll();
                }
                catch (Exception ex)
                {
                    OnLogError("Exception while polling: {0}", ex.ToString());
                }
            }
            while (!stop.WaitOne((int)Math.Min(Math.Max(1u, PollTimeoutInMilliSeconds), int.MaxValue)));
        }

        /// <summary>Sends a message to the host; null, empty or whitespace-only messages are skipped.</summary>
        public void OnMessageReceived(string message, params object[] args)
        {
            Raise(MessageReceived, message, args);
        }

        public void OnLogError(string message, params object[] args)
        {
            Raise(LogError, message, args);
        }

        public void OnLogTrace(string message, params object[] args)
        {
            Raise(LogTrace, message, args);
        }

        private void Raise(EventHandler<DeviceLogEventArgs> handler, string message, object[] args)
        {
            if (string.IsNullOrWhiteSpace(message) || handler == null)
            {
                return;
            }
            string text = (args != null && args.Length > 0) ? string.Format(message, args) : message;
            handler(this, new DeviceLogEventArgs(text));
        }
    }
}
