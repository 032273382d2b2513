// Stands in for the plant data behind the OPC and historian servers: one shared reader of the process-data file they serve.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Globalization;
using System.IO;
using System.Linq;

namespace ProcessData
{
    /// <summary>One row of the file: TagName,TimeStamp,Value,Quality (time as yyyy-MM-dd HH:mm:ss, local time).</summary>
    public sealed class Sample
    {
        public string Tag;
        public DateTime Time;
        public object Value;
        public string Quality;

        /// <summary>An empty quality, "Good" or the OPC code 192 counts as good.</summary>
        public bool Good
        {
            get { return Quality == "" || Quality == "192" || string.Equals(Quality, "Good", StringComparison.OrdinalIgnoreCase); }
        }
    }

    /// <summary>
    /// The file named by the appSettings key "ProcessDataFile" of the running program's config (relative
    /// paths from the program's folder), else ProcessData.csv beside the program. It is read again on every
    /// call, so a changed file is served at once. Lines whose time does not parse (a header) are skipped.
    /// </summary>
    public static class ProcessDataFile
    {
        public static string FilePath
        {
            get
            {
                string strHome = System.Windows.Forms.Application.StartupPath;
                string strPath = ConfigurationManager.AppSettings["ProcessDataFile"];
                return Path.Combine(strHome, string.IsNullOrEmpty(strPath) ? "ProcessData.csv" : strPath);
            }
        }

        /// <summary>Throws when the file is missing, as a server that cannot be reached.</summary>
        public static void CheckReachable()
        {
            if (!File.Exists(FilePath)) throw new FileNotFoundException("Process data file not found: " + FilePath, FilePath);
        }

        public static List<Sample> ReadAll()
        {
            var lstRows = new List<Sample>();
            if (!File.Exists(FilePath)) return lstRows;
            foreach (string strLine in File.ReadAllLines(FilePath))
            {
                string[] strParts = strLine.Split(',');
                DateTime dtTime;
                if (strParts.Length < 3 || !DateTime.TryParseExact(strParts[1].Trim(), "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, out dtTime)) continue;
                string strValue = strParts[2].Trim();
                double dblValue;
                lstRows.Add(new Sample
                {
                    Tag = strParts[0].Trim(),
                    Time = dtTime,
                    Value = double.TryParse(strValue, NumberStyles.Float, CultureInfo.InvariantCulture, out dblValue) ? (object)dblValue : strValue,
                    Quality = strParts.Length > 3 ? strParts[3].Trim() : ""
                });
            }
            return lstRows.OrderBy(s => s.Time).ToList();
        }

        public static string[] Tags()
        {
            return ReadAll().Select(s => s.Tag).Distinct().ToArray();
        }

        public static bool HasTag(string strTag)
        {
            return ReadAll().Any(s => s.Tag == strTag);
        }

        /// <summary>The tag's rows from dtFrom to dtTo, both included, in time order.</summary>
        public static List<Sample> Raw(string strTag, DateTime dtFrom, DateTime dtTo)
        {
            return ReadAll().Where(s => s.Tag == strTag && s.Time >= dtFrom && s.Time <= dtTo).ToList();
        }

        /// <summary>
        /// The tag's value at dtTime: the row at that time, else a straight line between the rows around it
        /// (numbers) or the earlier row's value (text), else the last value held after the last row.
        /// Nothing before the first row.
        /// </summary>
        public static Sample Interpolate(string strTag, DateTime dtTime)
        {
            List<Sample> lstRows = ReadAll().Where(s => s.Tag == strTag).ToList();
            return Interpolate(lstRows, dtTime);
        }

        public static Sample Interpolate(List<Sample> lstRows, DateTime dtTime)
        {
            Sample objBefore = lstRows.LastOrDefault(s => s.Time <= dtTime);
            if (objBefore == null) return null;
            Sample objAfter = lstRows.FirstOrDefault(s => s.Time > dtTime);
            var objResult = new Sample { Tag = objBefore.Tag, Time = dtTime, Value = objBefore.Value, Quality = objBefore.Quality };
            if (objAfter != null && dtTime > objBefore.Time && objBefore.Value is double && objAfter.Value is double)
            {
                double dblShare = (dtTime - objBefore.Time).TotalSeconds / (objAfter.Time - objBefore.Time).TotalSeconds;
                objResult.Value = (double)objBefore.Value + ((double)objAfter.Value - (double)objBefore.Value) * dblShare;
                if (!objAfter.Good) objResult.Quality = objAfter.Quality;
            }
            return objResult;
        }
    }
}
