/*
 * Byte-packed record of the values retrieved for one tag, with four private native arrays that
 * each hold NumberOfValues entries. Each property hands its pointer and the count to an
 * IHU_RETRIEVED_DATA_VALUES helper, which builds the managed array. Dispose gives all four
 * pointers to that class's shared cleanup routine.
 */
namespace Proficy.Historian.UserAPI
{
	using System;
	using System.Runtime.InteropServices;
	using System.Diagnostics.CodeAnalysis;

	[StructLayout(LayoutKind.Sequential, Pack = 1)]
	public struct IHU_RETRIEVED_DATA_VALUES_EX : IDisposable
	{
		public string Tagname;	// zero-terminated, max 128
		public ihuDataType ValueDataType;
		public int NumberOfValues;

		private IntPtr TimeStampPtr;
		private IntPtr DataValuePtr;
		private IntPtr PercentGoodPtr;
		private IntPtr CommentPtr;
		
		// Has to be of ihuSamplingMode type
		public ihuSamplingMode SamplingMode;
		public ihuCalculationMode CalculationMode;

		public void Dispose()
		{
			// The pointers are passed by ref so the helper can update the fields of this struct
			// instance rather than a copy.
			IHU_RETRIEVED_DATA_VALUES.Dispose(NumberOfValues, ValueDataType,
				ref TimeStampPtr, ref DataValuePtr, ref PercentGoodPtr, ref CommentPtr
			);
		}

		public IHU_TIMESTAMP[] TimeStamps
		{
			get { return IHU_RETRIEVED_DATA_VALUES.TimeStampsFromPtr(this.TimeStampPtr, this.NumberOfValues); }
		}

		public ihuValue[] DataValues
		{
			get { return IHU_RETRIEVED_DATA_VALUES.DataValuesFromPtr(this.DataValuePtr, this.NumberOfValues); }
		}

		public float[] PercentGoods
		{
			get { return IHU_RETRIEVED_DATA_VALUES.PercentGoodsFromPtr(this.PercentGoodPtr, this.NumberOfValues); }
		}

		public IHU_COMMENT[][] Comments
		{
			get { return IHU_RETRIEVED_DATA_VALUES.CommentsFromPtr(this.CommentPtr, this.NumberOfValues); }
		}
	}
}
