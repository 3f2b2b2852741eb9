using System;

namespace FanucRobotComponent
{
	public static class AddressSanitizer
	{
		private const string statusAddressExtension = "/MD/SUMMARY.DG";
		private const string registerAddressExtension = "/MD/NUMREG.VA";
		private const string addressPrepend = "http://";

		public static string SanitizeStatusAddress(string address)
		{
			if (string.IsNullOrWhiteSpace(address))
			{
				return string.Empty;
			}

			// Trims only one kind of trailing slash per check, so a host ending in "/\" keeps its
			// "/".
			if (address.EndsWith("/"))
			{
				address = address.TrimEnd('/');
			}

			if (address.EndsWith("\\"))
			{
				address = address.TrimEnd('\\');
			}

			if (!address.StartsWith(addressPrepend))
			{
				return (addressPrepend + address + statusAddressExtension);
			}

			return (address + statusAddressExtension);
		}

		public static string SanitizeRegisterAddress(string address)
		{
			if (string.IsNullOrWhiteSpace(address))
			{
				return string.Empty;
			}

			if (address.EndsWith("/"))
			{
				address = address.TrimEnd('/');
			}

			if (address.EndsWith("\\"))
			{
				address = address.TrimEnd('\\');
			}

			if (!address.StartsWith(addressPrepend))
			{
				return (addressPrepend + address + registerAddressExtension);
			}

			return (address + registerAddressExtension);
		}
	}
}
