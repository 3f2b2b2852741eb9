using System.Runtime.InteropServices;

namespace Lorvelio.CLDATAPI.DataAPI
{
	/// <summary>
	/// The native module handle CMachine holds and the kernel32 call that releases it.
	/// </summary>
	internal struct HINSTANCE__
	{
	}

	internal static unsafe class Module1
	{
		[DllImport("kernel32.dll")]
		internal static extern int FreeLibrary(HINSTANCE__* hModule);
	}
}
