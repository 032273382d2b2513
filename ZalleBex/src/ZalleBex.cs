/*
 * Fills report display columns on the first row of a DataTable. The constructor looks up a private
 * instance method by name through reflection and passes it the source table and the caller's
 * output table. It then copies the method's output back into the caller's ref parameter. Each
 * private method reads row 0, writes a formatted string into a column of that row, accepts changes
 * and returns a copy. Exceptions are logged to the XML error log and not rethrown.
 */
using System;
using System.Data;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using AldeBex_Functions;

namespace ZalleBex
{
    public class ZalleBex
    {
        /// <summary>
        /// strMethodName must name a private instance method taking (DataTable, ref DataTable); an
        /// unknown name skips the call and leaves dtOutput as passed in.
        /// </summary>
        public ZalleBex(string strMethodName, DataTable dt, ref DataTable dtOutput)
        {
            try
            {
                object[] args = new object[2];
                // Only NonPublic | Instance is searched, so public or static methods with the same
                // name are not found.
                System.Reflection.MethodInfo theMethod = this.GetType().GetMethod(strMethodName, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                args[0] = dt;
                args[1] = dtOutput;
                if (theMethod != null)
                    theMethod.Invoke(this, args);
                // A ref argument set inside Invoke comes back only through the args array, so this
                // line is what hands the method's result to the caller.
                dtOutput = (DataTable)args[1];
            }
            catch (Exception ex)
            {
                // The VB error state is set before logging and cleared afterwards, and the
                // exception is not rethrown.
                ProjectData.SetProjectError(ex);
                modGeneralFunctions.WriteErrorLogFileXml("Report Processing", string.Empty, "Customize Business Logic",
                    string.Empty, string.Empty, modGeneralFunctions.TranslateDateTime(DateAndTime.Now), ex.Message);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Turns the three end-condition codes in ITag201 to ITag203 into text in TValue1 to
        /// TValue3. For example, ITag202 = "2", BTag257 = "0" and FTag57 = "12.5" give TValue2 =
        /// "&lt;= 12.5 Kg".
        /// </summary>
        private DataTable End_Condition_Table(DataTable dtSource, ref DataTable dtOutput)
        {
            // Output starts as null, and both the success path and the catch replace it with a
            // copy of the source.
            dtOutput = null;
            try
            {
                string strEndCondition;
                int i = 1;
                do
                {
                    strEndCondition = string.Empty;
                    // Only row 0 is read, so an empty table throws here and ends in the catch.
                    // Code "1" joins ITag206, ITag207 and ITag208 as a time.
                    if (Operators.ConditionalCompareObjectEqual(dtSource.Rows[0]["ITag20" + Conversions.ToString(i)], "1", false))
                        strEndCondition = dtSource.Rows[0]["ITag206"].ToString() + ":" + dtSource.Rows[0]["ITag207"].ToString() + ":" + dtSource.Rows[0]["ITag208"].ToString() + " HH:MM:SS";
                    else if (Operators.ConditionalCompareObjectEqual(dtSource.Rows[0]["ITag20" + Conversions.ToString(i)], "2", false))
                    {
                        // A flag of "0" gives "<= "; any other value, including empty, gives ">=
                        // ".
                        strEndCondition = Conversions.ToString(Interaction.IIf(Operators.CompareString(dtSource.Rows[0]["BTag257"].ToString(), "0", false) == 0, "<= ", ">= "));
                        strEndCondition = strEndCondition + dtSource.Rows[0]["FTag57"].ToString() + " Kg";
                    }
                    else if (Operators.ConditionalCompareObjectEqual(dtSource.Rows[0]["ITag20" + Conversions.ToString(i)], "3", false))
                    {
                        strEndCondition = Conversions.ToString(Interaction.IIf(Operators.CompareString(dtSource.Rows[0]["BTag258"].ToString(), "0", false) == 0, "<= ", ">= "));
                        strEndCondition = strEndCondition + dtSource.Rows[0]["FTag58"].ToString() + " pH";
                    }
                    else if (Operators.ConditionalCompareObjectEqual(dtSource.Rows[0]["ITag20" + Conversions.ToString(i)], "4", false))
                    {
                        strEndCondition = Conversions.ToString(Interaction.IIf(Operators.CompareString(dtSource.Rows[0]["BTag259"].ToString(), "0", false) == 0, "<= ", ">= "));
                        strEndCondition = strEndCondition + dtSource.Rows[0]["FTag59"].ToString() + " mS/cm";
                    }
                    else if (Operators.ConditionalCompareObjectEqual(dtSource.Rows[0]["ITag20" + Conversions.ToString(i)], "5", false))
                    {
                        strEndCondition = Conversions.ToString(Interaction.IIf(Operators.CompareString(dtSource.Rows[0]["BTag260"].ToString(), "0", false) == 0, "<= ", ">= "));
                        strEndCondition = strEndCondition + dtSource.Rows[0]["FTag60"].ToString() + " °C";
                    }
                    else if (Operators.ConditionalCompareObjectEqual(dtSource.Rows[0]["ITag20" + Conversions.ToString(i)], "20", false))
                        strEndCondition += dtSource.Rows[0]["STag1"].ToString();
                    // A code matching no branch writes an empty string, which clears any earlier
                    // text in that TValue column.
                    dtSource.Rows[0]["TValue" + Conversions.ToString(i)] = strEndCondition;
                    i++;
                }
                while (i <= 3);
                // AcceptChanges is called before copying, so the returned rows carry an Unchanged
                // state.
                dtSource.AcceptChanges();
                dtOutput = dtSource.Copy();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                modGeneralFunctions.WriteErrorLogFileXml("Report Processing", string.Empty, "Customize Business Logic(End_Condition_Table)",
                    string.Empty, string.Empty, modGeneralFunctions.TranslateDateTime(DateAndTime.Now), ex.Message);
                // After a failure the copy still holds any TValue columns written before the
                // exception.
                dtOutput = dtSource.Copy();
                ProjectData.ClearProjectError();
            }
            return dtOutput;
        }

        /// <summary>
        /// Maps the BTag237/BTag202 pair to Controller_Desc: 0/0 gives "Disable", 1/0 gives "pH
        /// Controller" and 0/1 gives "pH controller fixed speed". Any other combination, such as
        /// 1/1, gives an empty string.
        /// </summary>
        private DataTable Controller_Description(DataTable dtSource, ref DataTable dtOutput)
        {
            dtOutput = null;
            try
            {
                string strControllerDesc = string.Empty;
                if (Operators.CompareString(dtSource.Rows[0]["BTag237"].ToString(), "0", false) == 0
                    && Operators.CompareString(dtSource.Rows[0]["BTag202"].ToString(), "0", false) == 0)
                    strControllerDesc = "Disable";
                else if (Operators.CompareString(dtSource.Rows[0]["BTag237"].ToString(), "1", false) == 0
                    && Operators.CompareString(dtSource.Rows[0]["BTag202"].ToString(), "0", false) == 0)
                    strControllerDesc = "pH Controller";
                else if (Operators.CompareString(dtSource.Rows[0]["BTag237"].ToString(), "0", false) == 0
                    && Operators.CompareString(dtSource.Rows[0]["BTag202"].ToString(), "1", false) == 0)
                    strControllerDesc = "pH controller fixed speed";
                // If the table has no Controller_Desc column, this line throws and the catch
                // returns an unmodified copy.
                dtSource.Rows[0]["Controller_Desc"] = strControllerDesc;
                dtSource.AcceptChanges();
                dtOutput = dtSource.Copy();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                modGeneralFunctions.WriteErrorLogFileXml(
                "Report Processing", string.Empty, "Customize Business Logic(Controller_Description)", string.Empty,
                    string.Empty, modGeneralFunctions.TranslateDateTime(DateAndTime.Now), ex.Message
                );
                dtOutput = dtSource.Copy();
                ProjectData.ClearProjectError();
            }
            return dtOutput;
        }
    }
}
