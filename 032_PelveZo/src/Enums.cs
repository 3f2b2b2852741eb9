/*
 * Result codes that QualadorDevice returns from Connect and Disconnect; TryThreeConnection
 * switches on ConnectResult to choose retry or stop.
 */
namespace PelveZo
{
    public enum ConnectResult
    {
        Successful = 1,
        ServerNotFound = 2,
        SocketFailure = 3,
        ConnectionFailure = 4,
        UnknownError = 5
    }

    public enum DisconnectResult
    {
        Successful = 1,
        SocketBreakDownError = 2
    }
}
