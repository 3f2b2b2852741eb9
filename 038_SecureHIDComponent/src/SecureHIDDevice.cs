/*
 * Connects the socket with a five-second timeout, sends each enabled entry's Regex text in turn,
 * then disconnects, returning false if any step throws.
 */
using Predator.Net;
using SecureHIDComponent.Configuration;
using System;

namespace SecureHIDComponent
{
	public static class SecureHIDDevice
	{
		public static bool SendConfiguration(IPredatorSocket socket, HIDConfig config)
		{
			try
			{
				socket.Connect(TimeSpan.FromSeconds(5));

				foreach (var regex in config.Entries)
				{
					// Disabled entries are skipped but keep the order of the rest.
					if (regex.Enabled)
					{
						socket.SendMessage(regex.Regex);
					}
				}

				socket.Disconnect(true);
			}
			catch (Exception)
			{
				return false;
			}

			return true;
		}
	}
}
