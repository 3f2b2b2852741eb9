// Test helper: a plug-in's terminal run as the host runs it, with what it sends.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using Predator.CNCService.Plugins;
using Xunit;

namespace TestSupport
{
    /// <summary>Starts a factory's terminals as the host does and keeps their messages and errors; stops the last one on Dispose.</summary>
    public sealed class TerminalRecorder : IDisposable
    {
        /// <summary>Keeps a message trimmed, a blank one not at all.</summary>
        public static readonly Func<string, IEnumerable<string>> Trimmed = m => m.Trim().Length > 0 ? new[] { m.Trim() } : new string[0];
        /// <summary>Keeps each line of a message, blank ones left out.</summary>
        public static readonly Func<string, IEnumerable<string>> Lines = m => m.Split(new[] { '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);

        public readonly List<string> Messages = new List<string>();
        public readonly List<string> Errors = new List<string>();
        private readonly Func<string, IEnumerable<string>> m_Keep;

        /// <summary>Messages are kept through <paramref name="keep"/>, else as sent.</summary>
        public TerminalRecorder(Func<string, IEnumerable<string>> keep = null)
        {
            m_Keep = keep ?? (m => new[] { m });
        }

        /// <summary>The terminal started last.</summary>
        public ITerminal Terminal { get; private set; }

        /// <summary>Gets the factory's terminal, loads the settings and connects it.</summary>
        public TerminalRecorder Start(IPluginFactory factory, DeviceConfig settings, bool enterprise = false)
        {
            Terminal = factory.GetTerminal();
            Terminal.Enterprise = enterprise;
            Terminal.MessageReceived += (s, e) => { lock (Messages) Messages.AddRange(m_Keep(e.Message)); };
            Terminal.LogError += (s, e) => { lock (Errors) Errors.Add(e.Message); };
            Assert.True(Terminal.LoadSettings(settings));
            Assert.True(Terminal.Connect());
            return this;
        }

        /// <summary>Whether <paramref name="condition"/> (read under the lists' locks) came true within the time.</summary>
        public bool Wait(Func<bool> condition, int milliseconds)
        {
            return SpinWait.SpinUntil(() => { lock (Messages) lock (Errors) return condition(); }, milliseconds);
        }

        /// <summary>Fails, naming the messages and errors, unless <paramref name="condition"/> comes true within the time.</summary>
        public void Until(Func<bool> condition, int milliseconds)
        {
            Assert.True(Wait(condition, milliseconds), "messages: " + string.Join(" | ", Messages) + " / errors: " + string.Join(" | ", Errors));
        }

        /// <summary>The messages once <paramref name="count"/> have come or the time is up.</summary>
        public List<string> WaitFor(int count, int milliseconds = 5000)
        {
            Wait(() => Messages.Count >= count, milliseconds);
            lock (Messages) return Messages.ToList();
        }

        /// <summary>Fails, naming the messages, unless <paramref name="message"/> comes within the time.</summary>
        public void WaitFor(string message, int milliseconds)
        {
            Until(() => Messages.Contains(message), milliseconds);
        }

        /// <summary>Disconnects the terminal started last, as the host does; fails unless it says it did.</summary>
        public void Stop()
        {
            Assert.True(Terminal.Disconnect());
            Terminal = null;
        }

        public void Dispose()
        {
            if (Terminal != null)
            {
                Stop();
            }
        }
    }
}
