// Stand-in for the monitoring host's network library (the host is not part of this repository).
using System;
using System.Net.Sockets;
using System.Text;

namespace Predator.Net
{
    public interface IPredatorSocket
    {
        bool Connected { get; }
        void BuildSocket(string ipAddress, uint port);
        void Connect(TimeSpan timeout);
        bool SendMessage(string message);
        string ListenForMessage();
        void Disconnect(bool reuseSocket);
    }

    /// <summary>
    /// A TCP text connection: BuildSocket names the peer, Connect tries for at most the given time
    /// (Connected tells whether it worked), messages go out and come back as ASCII text.
    /// </summary>
    public class PredatorSocket : IPredatorSocket
    {
        private const int ReceiveTimeoutInMilliseconds = 5000;

        private Socket m_Socket;
        private string m_Address;
        private int m_Port;

        public bool Connected
        {
            get { return m_Socket != null && m_Socket.Connected; }
        }

        public void BuildSocket(string ipAddress, uint port)
        {
            Disconnect(false);
            m_Address = ipAddress;
            m_Port = (int)port;
            m_Socket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            {
                ReceiveTimeout = ReceiveTimeoutInMilliseconds,
                SendTimeout = ReceiveTimeoutInMilliseconds,
            };
        }

        public void Connect(TimeSpan timeout)
        {
            if (m_Socket == null)
            {
                BuildSocket(m_Address, (uint)m_Port);
            }
            IAsyncResult attempt = m_Socket.BeginConnect(m_Address, m_Port, null, null);
            if (attempt.AsyncWaitHandle.WaitOne(timeout))
            {
                m_Socket.EndConnect(attempt);
            }
            else
            {
                Disconnect(false);
            }
        }

        public bool SendMessage(string message)
        {
            try
            {
                byte[] data = Encoding.ASCII.GetBytes(message ?? string.Empty);
                return m_Socket.Send(data) == data.Length;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>Waits for the next piece of text from the peer; empty when the peer closed; a SocketException when not connected.</summary>
        public string ListenForMessage()
        {
            if (!Connected)
            {
                throw new SocketException((int)SocketError.NotConnected);
            }
            var buffer = new byte[8192];
            int count = m_Socket.Receive(buffer);
            return Encoding.ASCII.GetString(buffer, 0, count);
        }

        public void Disconnect(bool reuseSocket)
        {
            if (m_Socket == null)
            {
                return;
            }
            try
            {
                if (m_Socket.Connected)
                {
                    m_Socket.Shutdown(SocketShutdown.Both);
                }
            }
            catch (SocketException)
            {
            }
            m_Socket.Close();
            m_Socket = null;
        }
    }
}
