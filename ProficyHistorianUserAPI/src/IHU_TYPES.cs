/*
 * Holds the codes and value layouts exchanged with the historian user API, and turns native
 * results into managed values and releases them. IHU_TIMESTAMP maps a DateTime to whole seconds
 * since 1970 UTC plus nanoseconds. ihuValue lays each numeric type and a string pointer over the
 * same bytes, so the ihuDataType kept beside it decides what is read, converted or freed.
 * IHU_RETRIEVED_DATA_VALUES keeps four task-memory blocks behind private pointers, and its
 * properties copy them into new arrays on each get. Everything must be read before Dispose, which
 * frees the strings, the comments and then the blocks.
 */
namespace Proficy.Historian.UserAPI
{
	using System;
	using System.Runtime.InteropServices;

	// The user API's codes and value types that the structures beside this file and ZalnoLix's
	// clsPROFICY_HISTORIAN_API use. The entry points (IHUAPI.ihuConnect ...) are the stand-in in stubs/IHUAPI.

	public enum ihuErrorCode { OK = 0, Failed = -1, NotConnected = -2, InvalidTagname = -3, NoValue = -4, InvalidParameter = -5 }

	/// <summary>
	/// The values run from Short = 1 to SByte = 11. AsObject and Assign switch on them, so a type
	/// missing from their cases reads as null and assigns as all zero.
	/// </summary>
	public enum ihuDataType { Short = 1, Integer, Float, DoubleFloat, String, Int64, UInt16, UInt32, UInt64, Byte, SByte }

	public enum ihuSamplingMode { Interpolated = 1 }

	public enum ihuCalculationMode { Average = 1 }

	public enum ihuCollectorType { Simulation = 1 }

	public enum ihuTagProperties { Tagname = 1 }

	// 2 is the status the readers show as "*".
	public enum ihuQualityStatus { Good = 0, Uncertain = 1, Bad = 2 }

	/// <summary>Seconds since 1970-01-01 UTC and subseconds in nanoseconds (1,000,000 per millisecond).</summary>
	[StructLayout(LayoutKind.Sequential, Pack = 1)]
	public struct IHU_TIMESTAMP
	{
		/// <summary>
		/// This is a 32-bit count of seconds, so only about 68 years on either side of 1970 fit.
		/// </summary>
		public int Seconds;
		/// <summary>
		/// This field holds nanoseconds, and one tick is 100 ns, which is why the code below
		/// multiplies by 100 and divides by 100.
		/// </summary>
		public int Subseconds;

		private static readonly DateTime Epoch = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);

		public IHU_TIMESTAMP(DateTime time)
		{
			// Only a Local time is moved to UTC. Utc and Unspecified values are taken as already
			// UTC.
			long ticks = (time.Kind == DateTimeKind.Local ? time.ToUniversalTime() : time).Ticks - Epoch.Ticks;
			this.Seconds = (int)(ticks / TimeSpan.TicksPerSecond);
			// Example: 12.345 s after the epoch is 123,450,000 ticks, which gives Seconds 12 and
			// Subseconds 3,450,000 × 100 = 345,000,000. Before the epoch both parts are negative:
			// -1.5 s gives -1 and -500,000,000, and ToDateTime adds them back the same way.
			this.Subseconds = (int)(ticks % TimeSpan.TicksPerSecond * 100);
		}

		/// <summary>The time in UTC.</summary>
		public DateTime ToDateTime()
		{
			// Dividing by 100 drops any nanoseconds below one tick, so 345,000,050 reads back as
			// 3,450,000 ticks. The result has Utc kind because Epoch has it.
			return Epoch.AddSeconds(this.Seconds).AddTicks(this.Subseconds / 100);
		}
	}

	[StructLayout(LayoutKind.Sequential, Pack = 1)]
	public struct IHU_QUALITY
	{
		public ihuQualityStatus QualityStatus;
		public int QualitySubStatus;

		/// <summary>
		/// This gives only the status name, such as "Bad". QualitySubStatus is not shown.
		/// </summary>
		public override string ToString()
		{
			return this.QualityStatus.ToString();
		}
	}

	/// <summary>One value of the type given beside it; a String value is held as an ANSI string in task memory.</summary>
	[StructLayout(LayoutKind.Explicit, Pack = 1)]
	public struct ihuValue
	{
		/// <summary>
		/// Every field starts at offset 0, so all of them share 8 bytes and writing one overwrites
		/// the rest. Only the field matching the data type kept beside the value is meaningful.
		/// </summary>
		[FieldOffset(0)] public short Short;
		[FieldOffset(0)] public int Integer;
		[FieldOffset(0)] public float Float;
		[FieldOffset(0)] public double DoubleFloat;
		[FieldOffset(0)] public long Int64;
		[FieldOffset(0)] public ushort UInt16;
		[FieldOffset(0)] public uint UInt32;
		[FieldOffset(0)] public ulong UInt64;
		[FieldOffset(0)] public byte Byte;
		[FieldOffset(0)] public sbyte SByte;
		/// <summary>
		/// Only Assign sets this and only Free clears it. AsObject copies the text into a managed
		/// string, so that string stays valid after Free.
		/// </summary>
		[FieldOffset(0)] private IntPtr StringPtr;

		public object AsObject(ihuDataType dataType)
		{
			switch (dataType)
			{
				case ihuDataType.Short: return this.Short;
				case ihuDataType.Integer: return this.Integer;
				case ihuDataType.Float: return this.Float;
				case ihuDataType.DoubleFloat: return this.DoubleFloat;
				case ihuDataType.String: return this.StringPtr == IntPtr.Zero ? null : Marshal.PtrToStringAnsi(this.StringPtr);
				case ihuDataType.Int64: return this.Int64;
				case ihuDataType.UInt16: return this.UInt16;
				case ihuDataType.UInt32: return this.UInt32;
				case ihuDataType.UInt64: return this.UInt64;
				case ihuDataType.Byte: return this.Byte;
				case ihuDataType.SByte: return this.SByte;
			}
			return null;
		}

		public void Assign(object value, ihuDataType dataType)
		{
			// Zeroing all bytes first stops a narrow type such as Byte from keeping stale high
			// bytes. An earlier string pointer is not freed here, so a String value needs Free
			// before it is reassigned.
			this = new ihuValue();
			switch (dataType)
			{
				// Each Convert call turns null into 0, and throws for out-of-range or unparsable
				// input, for example 300 as Byte.
				case ihuDataType.Short: this.Short = Convert.ToInt16(value); break;
				case ihuDataType.Integer: this.Integer = Convert.ToInt32(value); break;
				case ihuDataType.Float: this.Float = Convert.ToSingle(value); break;
				case ihuDataType.DoubleFloat: this.DoubleFloat = Convert.ToDouble(value); break;
				// This case allocates an ANSI copy that the value owns until Free.
				// Convert.ToString turns null into an empty string, so the pointer is never zero
				// after this case.
				case ihuDataType.String: this.StringPtr = Marshal.StringToCoTaskMemAnsi(Convert.ToString(value)); break;
				case ihuDataType.Int64: this.Int64 = Convert.ToInt64(value); break;
				case ihuDataType.UInt16: this.UInt16 = Convert.ToUInt16(value); break;
				case ihuDataType.UInt32: this.UInt32 = Convert.ToUInt32(value); break;
				case ihuDataType.UInt64: this.UInt64 = Convert.ToUInt64(value); break;
				case ihuDataType.Byte: this.Byte = Convert.ToByte(value); break;
				case ihuDataType.SByte: this.SByte = Convert.ToSByte(value); break;
			}
		}

		/// <summary>Frees the string a String value holds.</summary>
		public void Free(ihuDataType dataType)
		{
			// Only a String value owns memory. For other types these bytes hold the number and
			// must not be freed.
			if (dataType == ihuDataType.String && this.StringPtr != IntPtr.Zero) { Marshal.FreeCoTaskMem(this.StringPtr); }
			// Clearing the pointer also zeroes the overlapping numeric bytes (all eight on 64-bit)
			// whatever the type, so a freed value reads as 0 or null.
			this.StringPtr = IntPtr.Zero;
		}
	}

	[StructLayout(LayoutKind.Sequential, Pack = 1)]
	public struct IHU_DATA_SAMPLE : IDisposable
	{
		public ihuDataType ValueDataType;
		public IHU_TIMESTAMP TimeStamp;
		public ihuValue Value;
		public IHU_QUALITY Quality;

		/// <summary>
		/// This reads Value through ValueDataType, so ValueDataType must be the type that Value was
		/// assigned with.
		/// </summary>
		public object ValueObject
		{
			get { return this.Value.AsObject(this.ValueDataType); }
		}

		/// <summary>
		/// Both structs hold the same string pointer, so disposing this copy frees the string for
		/// any other copy too. Only the copy disposed gets a zero pointer.
		/// </summary>
		public void Dispose()
		{
			this.Value.Free(this.ValueDataType);
		}
	}

	[StructLayout(LayoutKind.Sequential, Pack = 1)]
	public struct IHU_COMMENT
	{
		public IHU_TIMESTAMP TimeStamp;
		/// <summary>
		/// These string fields marshal as pointers to zero-terminated text. PtrToStructure copies
		/// them out, and DestroyStructure in Dispose below frees them.
		/// </summary>
		public string Username;		// zero-terminated
		public string Comment;		// zero-terminated
	}

	/// <summary>
	/// Sampled values of one tag: NumberOfValues time stamps, values and percent-good figures, each an array in
	/// task memory, and an array of NumberOfValues pointers to one IHU_COMMENT each (or zero).
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Pack = 1)]
	public struct IHU_RETRIEVED_DATA_VALUES : IDisposable
	{
		public string Tagname;	// zero-terminated, max 128
		public ihuDataType ValueDataType;
		/// <summary>
		/// This count must not exceed the length of any of the four blocks, since every reader and
		/// Dispose index up to it.
		/// </summary>
		public int NumberOfValues;

		private IntPtr TimeStampPtr;
		private IntPtr DataValuePtr;
		private IntPtr PercentGoodPtr;
		private IntPtr CommentPtr;

		/// <summary>
		/// The static Dispose zeroes the pointers through ref, but only on this copy of the struct.
		/// </summary>
		public void Dispose()
		{
			Dispose(NumberOfValues, ValueDataType, ref TimeStampPtr, ref DataValuePtr, ref PercentGoodPtr, ref CommentPtr);
		}

		/// <summary>
		/// Each get copies NumberOfValues items again, so keep the returned array rather than
		/// reading the property inside a loop.
		/// </summary>
		public IHU_TIMESTAMP[] TimeStamps
		{
			get { return TimeStampsFromPtr(this.TimeStampPtr, this.NumberOfValues); }
		}

		public ihuValue[] DataValues
		{
			get { return DataValuesFromPtr(this.DataValuePtr, this.NumberOfValues); }
		}

		public float[] PercentGoods
		{
			get { return PercentGoodsFromPtr(this.PercentGoodPtr, this.NumberOfValues); }
		}

		public IHU_COMMENT[][] Comments
		{
			get { return CommentsFromPtr(this.CommentPtr, this.NumberOfValues); }
		}

		private static T[] ArrayFromPtr<T>(IntPtr ptr, int count)
		{
			// A zero pointer gives an empty array whatever the count. A negative count with a
			// non-zero pointer throws OverflowException.
			T[] items = new T[ptr == IntPtr.Zero ? 0 : count];
			for (int i = 0; i < items.Length; i++)
			{
				// Element i starts i × Marshal.SizeOf(T) bytes in. An IHU_TIMESTAMP is 8 bytes, so
				// the third one is read at offset 16.
				items[i] = (T)Marshal.PtrToStructure(IntPtr.Add(ptr, i * Marshal.SizeOf(typeof(T))), typeof(T));
			}
			return items;
		}

		public static IHU_TIMESTAMP[] TimeStampsFromPtr(IntPtr ptr, int count)
		{
			return ArrayFromPtr<IHU_TIMESTAMP>(ptr, count);
		}

		/// <summary>
		/// Copied String values still point at the native strings, so they are valid only until
		/// Dispose frees those strings.
		/// </summary>
		public static ihuValue[] DataValuesFromPtr(IntPtr ptr, int count)
		{
			return ArrayFromPtr<ihuValue>(ptr, count);
		}

		public static float[] PercentGoodsFromPtr(IntPtr ptr, int count)
		{
			float[] percents = new float[ptr == IntPtr.Zero ? 0 : count];
			// The check skips Marshal.Copy when the pointer is zero, because Copy refuses a zero
			// source.
			if (percents.Length > 0) { Marshal.Copy(ptr, percents, 0, count); }
			return percents;
		}

		public static IHU_COMMENT[][] CommentsFromPtr(IntPtr ptr, int count)
		{
			// Unlike the other readers, this array always has count entries, each empty when the
			// pointer is zero. Entry i holds at most one comment, whose pointer is read i ×
			// IntPtr.Size bytes in.
			IHU_COMMENT[][] comments = new IHU_COMMENT[count][];
			for (int i = 0; i < count; i++)
			{
				IntPtr item = ptr == IntPtr.Zero ? IntPtr.Zero : Marshal.ReadIntPtr(ptr, i * IntPtr.Size);
				comments[i] = item == IntPtr.Zero ? new IHU_COMMENT[0] : new IHU_COMMENT[] { (IHU_COMMENT)Marshal.PtrToStructure(item, typeof(IHU_COMMENT)) };
			}
			return comments;
		}

		public static void Dispose(int count, ihuDataType dataType, ref IntPtr timeStamps, ref IntPtr dataValues, ref IntPtr percentGoods, ref IntPtr comments)
		{
			// The value strings are freed first, while the block that holds their pointers is
			// still allocated. That block is released in the last loop.
			foreach (ihuValue value in DataValuesFromPtr(dataValues, count)) { value.Free(dataType); }
			for (int i = 0; comments != IntPtr.Zero && i < count; i++)
			{
				IntPtr item = Marshal.ReadIntPtr(comments, i * IntPtr.Size);
				if (item == IntPtr.Zero) { continue; }
				// DestroyStructure frees the comment's string fields, then FreeCoTaskMem frees the
				// comment itself. Both happen before the pointer array is released.
				Marshal.DestroyStructure(item, typeof(IHU_COMMENT));
				Marshal.FreeCoTaskMem(item);
			}
			foreach (IntPtr ptr in new IntPtr[] { timeStamps, dataValues, percentGoods, comments })
			{
				if (ptr != IntPtr.Zero) { Marshal.FreeCoTaskMem(ptr); }
			}
			// Zeroing through ref clears the caller's fields, so a second Dispose on the same copy
			// frees nothing.
			timeStamps = dataValues = percentGoods = comments = IntPtr.Zero;
		}
	}
}
