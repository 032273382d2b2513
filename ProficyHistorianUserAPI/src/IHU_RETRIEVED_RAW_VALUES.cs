/*
 * Byte-packed holder of the raw samples for one tag. ValuesPtr points at a contiguous block of
 * NumberOfValues IHU_DATA_SAMPLE records. Values copies those records out, and Dispose releases
 * them.
 */
namespace Proficy.Historian.UserAPI
{
	using System;
	using System.Runtime.InteropServices;

	[StructLayout(LayoutKind.Sequential, Pack = 1)]
	public struct IHU_RETRIEVED_RAW_VALUES : IDisposable
	{
		public string Tagname;	// zero-terminated, max 128
		public ihuDataType ValueDataType;
		public uint NumberOfValues;

		private IntPtr ValuesPtr;

		public IHU_RETRIEVED_RAW_VALUES(string tagname)
		{
			this = new IHU_RETRIEVED_RAW_VALUES();
			this.Tagname = tagname;
		}

		public void Dispose()
		{
			if (ValuesPtr == IntPtr.Zero) { return; }

			IntPtr ptr = this.ValuesPtr;	// Avoid modifying ValuesPtr in the loop

			// Each sample is disposed and its marshaled fields destroyed before the loop steps
			// ahead by one record. The outer block is freed only after this loop.
			for(int i = 0; i < this.NumberOfValues; i++)
			{
				IHU_DATA_SAMPLE sample = (IHU_DATA_SAMPLE)Marshal.PtrToStructure(ptr, typeof(IHU_DATA_SAMPLE));
				sample.Dispose();
				Marshal.DestroyStructure(ptr, typeof(IHU_DATA_SAMPLE));
				ptr = IntPtr.Add(ptr, Marshal.SizeOf(sample));
			}

			Marshal.FreeCoTaskMem(this.ValuesPtr);
			this.ValuesPtr = IntPtr.Zero;
		}

		public IHU_DATA_SAMPLE[] Values
		{
			get
			{
				// A count of zero gives an empty array without reading ValuesPtr.
				IHU_DATA_SAMPLE[] samples = new IHU_DATA_SAMPLE[this.NumberOfValues];
				IntPtr ptr = this.ValuesPtr;

				for(int i = 0; i < samples.Length; i++)
				{
					samples[i] = (IHU_DATA_SAMPLE)Marshal.PtrToStructure(ptr, typeof(IHU_DATA_SAMPLE));
					ptr = IntPtr.Add(ptr, Marshal.SizeOf(samples[i]));
				}

				return samples;
			}
		}
	}
}
