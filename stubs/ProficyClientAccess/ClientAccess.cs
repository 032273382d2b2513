// Stands in for the historian's Client Access API (namespace Proficy.Historian.ClientAccess.API): a historian serving the process-data file.
using System;
using System.Collections.Generic;
using System.Linq;
using ProcessData;

namespace Proficy.Historian.ClientAccess.API
{
    public class ConnectionProperties
    {
        public string ServerHostName { get; set; }
    }

    [Flags] public enum DataFields { Time = 1, Value = 2, Quality = 4 }

    public class DataCriteria
    {
        public enum IntervalTypes { Seconds = 5 }
        public enum SamplingModeType { Interpolated = 2 }

        public long Interval { get; set; }
        public IntervalTypes IntervalType { get; set; }
        public SamplingModeType SamplingMode { get; set; }
        public HashSet<string> Tagnames { get; set; }
        public DateTime Start { get; set; }
        public DateTime End { get; set; }
    }

    public class DataQueryParams
    {
        public DataFields Fields { get; set; }
        public DataCriteria Criteria { get; set; }
    }

    /// <summary>Samples numberOfSamples times over the range unless the criteria give an interval.</summary>
    public class InterpolatedQuery : DataQueryParams
    {
        internal readonly int intSamples;

        public InterpolatedQuery(DateTime start, DateTime end, int numberOfSamples, params string[] tagnames)
        {
            intSamples = numberOfSamples;
            Criteria = new DataCriteria { Start = start, End = end, Tagnames = new HashSet<string>(tagnames), SamplingMode = DataCriteria.SamplingModeType.Interpolated };
        }
    }

    public class DataQuality
    {
        public float PercentGood { get; internal set; }
    }

    /// <summary>The samples of one tag.</summary>
    public class TagSamples
    {
        internal readonly List<Sample> lstSamples = new List<Sample>();
        public object[] Values() { return lstSamples.Select(s => s.Value).ToArray(); }
        public object GetValue(int index) { return lstSamples[index].Value; }
        public DateTime GetTime(int index) { return lstSamples[index].Time; }
        public DataQuality GetQuality(int index) { return new DataQuality { PercentGood = lstSamples[index].Good ? 100 : 0 }; }
    }

    /// <summary>Query results by tag name.</summary>
    public class DataSet : Dictionary<string, TagSamples> { }

    /// <summary>Error text by tag name.</summary>
    public class ItemErrors : Dictionary<string, string> { }

    public interface IData
    {
        void Query(DataQueryParams query, ref DataSet results, ref ItemErrors errors);
    }

    /// <summary>Connect needs the process-data file. Times asked for are local; times returned are UTC.</summary>
    public class ServerConnection : IData
    {
        private bool blnConnected;

        public ServerConnection(ConnectionProperties properties) { }

        public IData IData { get { return this; } }

        public void Connect()
        {
            ProcessDataFile.CheckReachable();
            blnConnected = true;
        }

        public bool IsConnected() { return blnConnected; }
        public void Disconnect() { blnConnected = false; }

        /// <summary>
        /// Interpolated values at Start + k x Interval seconds (k = 1, 2, ...) up to End; a tag without any
        /// row before a time gets none there, and a tag missing from the file goes to errors.
        /// </summary>
        void IData.Query(DataQueryParams query, ref DataSet results, ref ItemErrors errors)
        {
            if (!blnConnected) throw new InvalidOperationException("The server is not connected.");
            DataCriteria objCriteria = query.Criteria;
            results = new DataSet();
            errors = new ItemErrors();
            var objInterpolated = query as InterpolatedQuery;
            TimeSpan tsStep = objCriteria.Interval > 0 ? TimeSpan.FromSeconds(objCriteria.Interval)
                : TimeSpan.FromTicks((objCriteria.End - objCriteria.Start).Ticks / Math.Max(1, objInterpolated == null ? 1 : objInterpolated.intSamples));
            if (tsStep <= TimeSpan.Zero) throw new ArgumentException("The time range is empty.");
            List<Sample> lstAll = ProcessDataFile.ReadAll();
            foreach (string strTag in objCriteria.Tagnames)
            {
                List<Sample> lstRows = lstAll.Where(s => s.Tag == strTag).ToList();
                if (lstRows.Count == 0) { errors[strTag] = "Unknown tag"; continue; }
                var objSamples = new TagSamples();
                for (DateTime dtTime = objCriteria.Start + tsStep; dtTime <= objCriteria.End; dtTime += tsStep)
                {
                    Sample objSample = ProcessDataFile.Interpolate(lstRows, dtTime);
                    if (objSample == null) continue;
                    objSample.Time = dtTime.ToUniversalTime();
                    objSamples.lstSamples.Add(objSample);
                }
                results[strTag] = objSamples;
            }
        }
    }
}
