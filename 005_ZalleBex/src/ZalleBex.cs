using System;
using System.Data;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using AldeBex_Functions;

namespace ZalleBex
{
    public class ZalleBex
    {
        public ZalleBex(string strMethodName, DataTable dt, ref DataTable dtOutput)
        {
            try
            {
                object[] args = new object[2];
                System.Type thisType = this.GetType();
                System.Reflection.MethodInfo theMethod = thisType.GetMethod(strMethodName, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                args[0] = dt;
                args[1] = dtOutput;
                if (theMethod != null)
                    theMethod.Invoke(this, args);
                dtOutput = (DataTable)args[1];
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception eX = ex;
                modGeneralFunctions.WriteErrorLogFileXml("Report Processing", string.Empty, "Customize Business Logic",
                    string.Empty, string.Empty, modGeneralFunctions.TranslateDateTime(DateAndTime.Now), eX.Message);
                ProjectData.ClearProjectError();
            }
        }

        private DataTable End_Condition_Table(DataTable dtSource, ref DataTable dtOutput)
        {
            dtOutput = null;
            try
            {
                string str3;
                int i = 1;
                do
                {
                    str3 = string.Empty;
                    if (System.Convert.ToBoolean(Operators.ConditionalCompareObjectEqual(dtSource.Rows[0][Conversions.ToString("ITag20" + Conversions.ToString(i))], "1", false)))
                        str3 = dtSource.Rows[0]["ITag206"].ToString() + ":" + dtSource.Rows[0]["ITag207"].ToString() + ":" + dtSource.Rows[0]["ITag208"].ToString() + " HH:MM:SS";
                    else if (System.Convert.ToBoolean(Operators.ConditionalCompareObjectEqual(dtSource.Rows[0][Conversions.ToString("ITag20" + Conversions.ToString(i))], "2", false)))
                    {
                        str3 = Conversions.ToString(Interaction.IIf(Operators.CompareString(dtSource.Rows[0]["BTag257"].ToString(), "0", false) == 0, "<= ", ">= "));
                        str3 = str3 + dtSource.Rows[0]["FTag57"].ToString() + " Kg";
                    }
                    else if (System.Convert.ToBoolean(Operators.ConditionalCompareObjectEqual(dtSource.Rows[0]["ITag20" + Conversions.ToString(i)], "3", false)))
                    {
                        str3 = Conversions.ToString(Interaction.IIf(Operators.CompareString(dtSource.Rows[0]["BTag258"].ToString(), "0", false) == 0, "<= ", ">= "));
                        str3 = str3 + dtSource.Rows[0]["FTag58"].ToString() + " pH";
                    }
                    else if (System.Convert.ToBoolean(Operators.ConditionalCompareObjectEqual(dtSource.Rows[0]["ITag20" + Conversions.ToString(i)], "4", false)))
                    {
                        str3 = Conversions.ToString(Interaction.IIf(Operators.CompareString(dtSource.Rows[0]["BTag259"].ToString(), "0", false) == 0, "<= ", ">= "));
                        str3 = str3 + dtSource.Rows[0]["FTag59"].ToString() + " mS/cm";
                    }
                    else if (System.Convert.ToBoolean(Operators.ConditionalCompareObjectEqual(dtSource.Rows[0]["ITag20" + Conversions.ToString(i)], "5", false)))
                    {
                        str3 = Conversions.ToString(Interaction.IIf(Operators.CompareString(dtSource.Rows[0]["BTag260"].ToString(), "0", false) == 0, "<= ", ">= "));
                        str3 = str3 + dtSource.Rows[0]["FTag60"].ToString() + " °C";
                    }
                    else if (System.Convert.ToBoolean(Operators.ConditionalCompareObjectEqual(dtSource.Rows[0]["ITag20" + Conversions.ToString(i)], "20", false)))
                        str3 += dtSource.Rows[0]["STag1"].ToString();
                    dtSource.Rows[0]["TValue" + Conversions.ToString(i)] = str3;
                    i++;
                }
                while (i <= 3);
                dtSource.AcceptChanges();
                dtOutput = dtSource.Copy();
            }
            catch (Exception exception1)
            {
                ProjectData.SetProjectError(exception1);
                Exception exception = exception1;
                modGeneralFunctions.WriteErrorLogFileXml("Report Processing", string.Empty, "Customize Business Logic(End_Condition_Table)",
                    string.Empty, string.Empty, modGeneralFunctions.TranslateDateTime(DateAndTime.Now), exception.Message);
                dtOutput = dtSource.Copy();
                ProjectData.ClearProjectError();
            }
            return dtOutput;
        }

        private DataTable Controller_Description(DataTable dtSource, ref DataTable dtOutput)
        {
            dtOutput = null;
            try
            {
                string text2 = string.Empty;
                if (Operators.CompareString(dtSource.Rows[0]["BTag237"].ToString(), "0", false) == 0
                    && Operators.CompareString(dtSource.Rows[0]["BTag202"].ToString(), "0", false) == 0)
                    text2 = "Disable";
                else if (Operators.CompareString(dtSource.Rows[0]["BTag237"].ToString(), "1", false) == 0
                    && Operators.CompareString(dtSource.Rows[0]["BTag202"].ToString(), "0", false) == 0)
                    text2 = "pH Controller";
                else if (Operators.CompareString(dtSource.Rows[0]["BTag237"].ToString(), "0", false) == 0
                    && Operators.CompareString(dtSource.Rows[0]["BTag202"].ToString(), "1", false) == 0)
                    text2 = "pH controller fixed speed";
                dtSource.Rows[0]["Controller_Desc"] = (object)text2;
                dtSource.AcceptChanges();
                dtOutput = dtSource.Copy();
            }
            catch (Exception exception1)
            {
                ProjectData.SetProjectError(exception1);
                Exception exception = exception1;
                modGeneralFunctions.WriteErrorLogFileXml(
                "Report Processing", string.Empty, "Customize Business Logic(Controller_Description)", string.Empty,
                    string.Empty, modGeneralFunctions.TranslateDateTime(DateAndTime.Now), exception.Message
                );
                dtOutput = dtSource.Copy();
                ProjectData.ClearProjectError();
            }
            return dtOutput;
        }
    }
}
