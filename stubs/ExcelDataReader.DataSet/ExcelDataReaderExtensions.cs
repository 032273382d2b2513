// Stands in for the ExcelDataReader.DataSet package: AsDataSet reads an IExcelDataReader into a DataSet.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace ExcelDataReader
{
    public static class ExcelDataReaderExtensions
    {
        /// <summary>
        /// One table per sheet, named as the sheet, with columns Column0, Column1, ... and every row of the
        /// sheet; a column whose filled cells share one type gets that type, else Object.
        /// </summary>
        public static DataSet AsDataSet(this IExcelDataReader reader)
        {
            var dsResult = new DataSet();
            reader.Reset();
            do
            {
                var lstRows = new List<object[]>();
                while (reader.Read())
                {
                    var objValues = new object[reader.FieldCount];
                    for (int i = 0; i < objValues.Length; i++) objValues[i] = reader.GetValue(i);
                    lstRows.Add(objValues);
                }
                var dtSheet = new DataTable(reader.Name);
                int intColumns = lstRows.Count == 0 ? reader.FieldCount : lstRows.Max(r => r.Length);
                for (int i = 0; i < intColumns; i++)
                {
                    Type[] objTypes = lstRows.Where(r => i < r.Length && r[i] != null).Select(r => r[i].GetType()).Distinct().ToArray();
                    dtSheet.Columns.Add("Column" + i, objTypes.Length == 1 ? objTypes[0] : typeof(object));
                }
                foreach (object[] objValues in lstRows) dtSheet.Rows.Add(objValues);
                dsResult.Tables.Add(dtSheet);
            } while (reader.NextResult());
            return dsResult;
        }
    }
}
