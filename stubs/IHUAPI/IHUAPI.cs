// Stands in for the historian user API's entry points (class IHUAPI): a historian serving the process-data file.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using Proficy.Historian.UserAPI;
using ProcessData;

namespace IHUAPI_Class
{
    /// <summary>
    /// Connecting needs the process-data file. Times go in and come out in UTC; the file's times are local.
    /// Results are filled into task memory as the native API does, so their Dispose frees them.
    /// </summary>
    public static class IHUAPI
    {
        private static readonly HashSet<int> setHandles = new HashSet<int>();
        private static int intLastHandle;
        private static string[] strTagCache = new string[0];

        /// <summary>
        /// The server, username and password are ignored, and any call connects while the
        /// process-data file exists. The real API connects to the named server and checks the
        /// credentials.
        /// </summary>
        public static ihuErrorCode ihuConnect(string server, string username, string password, ref int serverhandle)
        {
            if (!System.IO.File.Exists(ProcessDataFile.FilePath)) return ihuErrorCode.Failed;
            serverhandle = ++intLastHandle;
            setHandles.Add(serverhandle);
            return ihuErrorCode.OK;
        }

        public static bool ihuIsServerConnected(int serverhandle) { return setHandles.Contains(serverhandle); }

        public static ihuErrorCode ihuDisconnect(int serverhandle)
        {
            return setHandles.Remove(serverhandle) ? ihuErrorCode.OK : ihuErrorCode.NotConnected;
        }

        /// <summary>Loads the tag names of the file into the one tag cache of the process.</summary>
        public static ihuErrorCode ihuFetchTagCacheEx(int serverhandle, ref int numberOfTags)
        {
            if (!ihuIsServerConnected(serverhandle)) return ihuErrorCode.NotConnected;
            strTagCache = ProcessDataFile.Tags();
            numberOfTags = strTagCache.Length;
            return ihuErrorCode.OK;
        }

        /// <summary>
        /// The property argument is ignored, so every call gives the tag name. The real API returns
        /// the property that was requested.
        /// </summary>
        public static ihuErrorCode ihuGetStringTagPropertyByIndex(int index, ihuTagProperties property, ref string value)
        {
            if (index < 0 || index >= strTagCache.Length) return ihuErrorCode.InvalidParameter;
            value = strTagCache[index];
            return ihuErrorCode.OK;
        }

        /// <summary>The tag's rows from start to end, both included; Nothing for a tag the file lacks.</summary>
        public static ihuErrorCode ihuReadRawDataByTime(int serverhandle, string tagname, IHU_TIMESTAMP start, IHU_TIMESTAMP end, ref IHU_DATA_SAMPLE[] values)
        {
            values = null;
            if (!ihuIsServerConnected(serverhandle)) return ihuErrorCode.NotConnected;
            List<Sample> lstRows = Rows(tagname);
            if (lstRows.Count == 0) return ihuErrorCode.InvalidTagname;
            ihuDataType intType = TypeOf(lstRows);
            values = InRange(lstRows, start, end).Select(s => ToSample(s, intType)).ToArray();
            return ihuErrorCode.OK;
        }

        /// <summary>
        /// Interpolated values at start + k x interval (k = 1, 2, ...) up to end; with no interval, numberOfSamples
        /// values over the range. A time before the tag's first row gets no value.
        /// </summary>
        public static ihuErrorCode ihuRetrieveSampledData(int serverhandle, string[] tagnames, IHU_TIMESTAMP start, IHU_TIMESTAMP end, ihuSamplingMode samplingMode,
            int numberOfSamples, uint intervalMilliseconds, ref IHU_RETRIEVED_DATA_VALUES[] values, ref ihuErrorCode[] errors)
        {
            values = null;
            errors = null;
            if (!ihuIsServerConnected(serverhandle)) return ihuErrorCode.NotConnected;
            DateTime dtStart = start.ToDateTime().ToLocalTime(), dtEnd = end.ToDateTime().ToLocalTime();
            // samplingMode is never read, so every request is interpolated. The real API samples
            // by the mode passed.
            TimeSpan tsStep = intervalMilliseconds > 0 ? TimeSpan.FromMilliseconds(intervalMilliseconds)
                : numberOfSamples > 0 ? TimeSpan.FromTicks((dtEnd - dtStart).Ticks / numberOfSamples) : TimeSpan.Zero;
            if (tsStep <= TimeSpan.Zero) return ihuErrorCode.InvalidParameter;
            var lstValues = new List<IHU_RETRIEVED_DATA_VALUES>();
            var lstErrors = new List<ihuErrorCode>();
            foreach (string strTag in tagnames)
            {
                List<Sample> lstRows = Rows(strTag);
                ihuDataType intType = TypeOf(lstRows);
                var lstSamples = new List<Sample>();
                for (DateTime dtTime = dtStart + tsStep; lstRows.Count > 0 && dtTime <= dtEnd; dtTime += tsStep)
                {
                    Sample objSample = ProcessDataFile.Interpolate(lstRows, dtTime);
                    if (objSample != null) lstSamples.Add(objSample);
                }
                int n = lstSamples.Count;
                var objValues = new IHU_RETRIEVED_DATA_VALUES { Tagname = strTag, ValueDataType = intType, NumberOfValues = n };
                object objBoxed = objValues;
                SetPointer(objBoxed, "TimeStampPtr", ToTaskMemory(lstSamples.Select(s => new IHU_TIMESTAMP(s.Time.ToUniversalTime())).ToArray()));
                SetPointer(objBoxed, "DataValuePtr", ToTaskMemory(lstSamples.Select(s => { var v = new ihuValue(); v.Assign(s.Value, intType); return v; }).ToArray()));
                IntPtr ptrPercents = Marshal.AllocCoTaskMem(Math.Max(1, n) * sizeof(float));
                Marshal.Copy(lstSamples.Select(s => s.Good ? 100f : 0f).ToArray(), 0, ptrPercents, n);
                SetPointer(objBoxed, "PercentGoodPtr", ptrPercents);
                lstValues.Add((IHU_RETRIEVED_DATA_VALUES)objBoxed);
                lstErrors.Add(lstRows.Count == 0 ? ihuErrorCode.InvalidTagname : ihuErrorCode.OK);
            }
            values = lstValues.ToArray();
            errors = lstErrors.ToArray();
            return ihuErrorCode.OK;
        }

        /// <summary>The first numberOfSamples rows of each tag from start on (or, backwards, up to start).</summary>
        public static ihuErrorCode ihuReadMultiTagRawDataByCount(int serverhandle, string[] tagnames, IHU_TIMESTAMP start, int numberOfSamples, bool backwards,
            ref IHU_RETRIEVED_RAW_VALUES[] values, ref ihuErrorCode[] errors)
        {
            DateTime dtStart = start.ToDateTime().ToLocalTime();
            return ReadMultiTag(serverhandle, tagnames, rows => backwards
                ? rows.Where(s => s.Time <= dtStart).Reverse().Take(numberOfSamples).Reverse()
                : rows.Where(s => s.Time >= dtStart).Take(numberOfSamples), ref values, ref errors);
        }

        /// <summary>Each tag's rows from start to end, both included.</summary>
        public static ihuErrorCode ihuReadMultiTagRawDataByTime(int serverhandle, string[] tagnames, IHU_TIMESTAMP start, IHU_TIMESTAMP end,
            ref IHU_RETRIEVED_RAW_VALUES[] values, ref ihuErrorCode[] errors)
        {
            return ReadMultiTag(serverhandle, tagnames, rows => InRange(rows, start, end), ref values, ref errors);
        }

        private static ihuErrorCode ReadMultiTag(int serverhandle, string[] tagnames, Func<List<Sample>, IEnumerable<Sample>> funPick,
            ref IHU_RETRIEVED_RAW_VALUES[] values, ref ihuErrorCode[] errors)
        {
            values = null;
            errors = null;
            if (!ihuIsServerConnected(serverhandle)) return ihuErrorCode.NotConnected;
            var lstValues = new List<IHU_RETRIEVED_RAW_VALUES>();
            var lstErrors = new List<ihuErrorCode>();
            foreach (string strTag in tagnames)
            {
                List<Sample> lstRows = Rows(strTag);
                ihuDataType intType = TypeOf(lstRows);
                IHU_DATA_SAMPLE[] objSamples = funPick(lstRows).Select(s => ToSample(s, intType)).ToArray();
                object objBoxed = new IHU_RETRIEVED_RAW_VALUES(strTag) { ValueDataType = intType, NumberOfValues = (uint)objSamples.Length };
                SetPointer(objBoxed, "ValuesPtr", ToTaskMemory(objSamples));
                lstValues.Add((IHU_RETRIEVED_RAW_VALUES)objBoxed);
                lstErrors.Add(lstRows.Count == 0 ? ihuErrorCode.InvalidTagname : ihuErrorCode.OK);
            }
            values = lstValues.ToArray();
            errors = lstErrors.ToArray();
            return ihuErrorCode.OK;
        }

        private static List<Sample> Rows(string strTag)
        {
            return ProcessDataFile.ReadAll().Where(s => s.Tag == strTag).ToList();
        }

        private static IEnumerable<Sample> InRange(List<Sample> lstRows, IHU_TIMESTAMP start, IHU_TIMESTAMP end)
        {
            DateTime dtStart = start.ToDateTime().ToLocalTime(), dtEnd = end.ToDateTime().ToLocalTime();
            return lstRows.Where(s => s.Time >= dtStart && s.Time <= dtEnd);
        }

        /// <summary>DoubleFloat when every value of the tag is a number, else String.</summary>
        private static ihuDataType TypeOf(List<Sample> lstRows)
        {
            return lstRows.All(s => s.Value is double) ? ihuDataType.DoubleFloat : ihuDataType.String;
        }

        private static IHU_DATA_SAMPLE ToSample(Sample objRow, ihuDataType intType)
        {
            var objSample = new IHU_DATA_SAMPLE { ValueDataType = intType, TimeStamp = new IHU_TIMESTAMP(objRow.Time.ToUniversalTime()) };
            objSample.Value.Assign(objRow.Value, intType);
            objSample.Quality.QualityStatus = objRow.Good ? ihuQualityStatus.Good : ihuQualityStatus.Bad;
            return objSample;
        }

        private static IntPtr ToTaskMemory<T>(T[] objItems) where T : struct
        {
            int intSize = Marshal.SizeOf(typeof(T));
            IntPtr ptrBlock = Marshal.AllocCoTaskMem(Math.Max(1, objItems.Length) * intSize);
            for (int i = 0; i < objItems.Length; i++) Marshal.StructureToPtr(objItems[i], IntPtr.Add(ptrBlock, i * intSize), false);
            return ptrBlock;
        }

        /// <summary>Sets a pointer field of a boxed result structure, which only the API fills.</summary>
        private static void SetPointer(object objBoxed, string strField, IntPtr ptrValue)
        {
            objBoxed.GetType().GetField(strField, BindingFlags.NonPublic | BindingFlags.Instance).SetValue(objBoxed, ptrValue);
        }
    }
}
