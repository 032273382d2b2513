/*
 * Byte-packed struct that pairs a collector's name with its type; ToString formats them as "name
 * [type]".
 */
namespace Proficy.Historian.UserAPI
{
	using System.Runtime.InteropServices;

	[StructLayout(LayoutKind.Sequential, Pack = 1)]
	public struct IHU_COLLECTOR
	{
		public string CollectorName;		// 128, zero-terminated
		public ihuCollectorType CollectorType;

		public override string ToString()
		{
			return string.Format("{0} [{1}]", this.CollectorName, this.CollectorType);
		}
	}
}
