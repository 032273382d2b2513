/*
 * Byte-packed struct holding one query modifier name, which ToString returns as is, or empty when
 * null.
 */
namespace Proficy.Historian.UserAPI
{
	using System.Runtime.InteropServices;

	[StructLayout(LayoutKind.Sequential, Pack = 1)]
	public struct IHU_QUERY_MODIFIER
	{
		public string QueryModifierName;		// 30 char, zero-terminated

		public override string ToString()
		{
			return string.Format("{0}", this.QueryModifierName);
		}
	}
}
