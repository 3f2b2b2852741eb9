// Stand-in for the monitoring host's GUI library (the host is not part of this repository).
using System;
using System.Drawing;
using System.IO;
using System.Net;
using System.Net.NetworkInformation;
using System.Threading.Tasks;
using System.Windows.Forms;

namespace Predator.GUI
{
    /// <summary>
    /// An address box (host, URL or path). A second after the last keystroke it raises DoneTyping,
    /// whose handler may return the address to check (e.g. with templates filled in), then checks that
    /// address in the background as a path (DoFileSystem), an http/file URL (DoHttp) or a host to ping
    /// (DoPing), and tints the box when none of the enabled checks reaches it.
    /// </summary>
    public class PingAddressBox : HighlightTextBox
    {
        public delegate string DoneTypingEventHandler(object sender, string preProcessedText);

        public event DoneTypingEventHandler DoneTyping;

        private readonly Timer m_TypingTimer = new Timer { Interval = 1000 };

        public PingAddressBox()
        {
            DoPing = true;
            DoHttp = true;
            DoFileSystem = true;
            m_TypingTimer.Tick += (sender, e) => { m_TypingTimer.Stop(); OnDoneTyping(); };
        }

        public bool DoPing { get; set; }
        public bool DoHttp { get; set; }
        public bool DoFileSystem { get; set; }

        public AutoSizeMode AutoSizeMode
        {
            get { return GetAutoSizeMode(); }
            set { SetAutoSizeMode(value); }
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            m_TypingTimer.Stop();
            m_TypingTimer.Start();
        }

        private void OnDoneTyping()
        {
            string address = Text;
            if (DoneTyping != null)
            {
                address = DoneTyping(this, address) ?? address;
            }
            if (!DoPing && !DoHttp && !DoFileSystem)
            {
                return;
            }
            Task.Run(() => IsReachable(address)).ContinueWith(t =>
            {
                if (!IsDisposed)
                {
                    BackColor = t.Result ? SystemColors.Window : Color.MistyRose;
                }
            }, TaskScheduler.FromCurrentSynchronizationContext());
        }

        private bool IsReachable(string address)
        {
            address = (address ?? string.Empty).Trim();
            if (address.Length == 0)
            {
                return false;
            }
            if (DoFileSystem && (File.Exists(address) || Directory.Exists(address)))
            {
                return true;
            }
            Uri uri;
            bool isUri = Uri.TryCreate(address, UriKind.Absolute, out uri);
            if (DoHttp && isUri && (uri.Scheme == Uri.UriSchemeHttp || uri.Scheme == Uri.UriSchemeHttps || uri.IsFile))
            {
                try
                {
                    WebRequest request = WebRequest.Create(uri);
                    request.Timeout = 3000;
                    request.GetResponse().Dispose();
                    return true;
                }
                catch (Exception)
                {
                }
            }
            if (DoPing)
            {
                string host = isUri && !uri.IsFile ? uri.Host : address.Split(':')[0];
                try
                {
                    return new Ping().Send(host, 1000).Status == IPStatus.Success;
                }
                catch (Exception)
                {
                }
            }
            return false;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                m_TypingTimer.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
