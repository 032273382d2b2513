/*
 * Byte-packed parameter block whose constructor stores the receive window, counted in samples.
 */
namespace Proficy.Historian.UserAPI
{
	using System.Runtime.InteropServices;

	[StructLayout(LayoutKind.Sequential, Pack = 1)]
	public struct IHU_CONNECTION_PARAMETERS
	{
		private int Size;

		// Receive window in number of samples
		private int TCPConnectionWindow;

		public IHU_CONNECTION_PARAMETERS(int tcpConnectionWindow)
		{
			this = new IHU_CONNECTION_PARAMETERS();

			// Size is taken from the struct's own marshaled layout, so it follows any field added
			// here.
			this.Size = Marshal.SizeOf(typeof(IHU_CONNECTION_PARAMETERS));
			this.TCPConnectionWindow = tcpConnectionWindow;
		}
	}
}
