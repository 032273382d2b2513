/*
 * Runs a backup step picked by name. The constructor finds a private instance method of this class
 * by that name and calls it with the event message, connection string and time offset in minutes.
 * The one such method here inserts the message into EVENTHISTORY, timed at the database clock plus
 * the offset. Exceptions from either step go to the schedule log and are not rethrown.
 */
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using ZalnoLix;

namespace BradaRo
{
    public class clsBackup_Custom
    {
        public clsBackup_Custom(string strMethodName, string strEventMsg, string strConnectionString, int intTimeOffSet)
        {
            //parameters to meth are: event msg text, connection string to db, time offset in minutes
            try
            {
                // The order of parObj must match the target's parameters (message, connection
                // string, offset). A target with another signature makes Invoke throw, which the
                // catch below logs.
                object[] parObj = new object[3];

                // Invoke Method
                MethodInfo theMethod = this.GetType().GetMethod(strMethodName, BindingFlags.NonPublic | BindingFlags.Instance);
                parObj[0] = strEventMsg;
                parObj[1] = strConnectionString;
                parObj[2] = intTimeOffSet;
                // GetMethod gives null for a name that matches no private instance method, so the
                // call is skipped and nothing is logged.
                if (!object.ReferenceEquals(theMethod, null))
                    theMethod.Invoke(this, parObj);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                modGeneralFunctions.UpdateScheduleLog("Backup Custom Class: " + ex.Message, "Schedule");
                ProjectData.ClearProjectError();
            }
        }

        #region "Custom Methods"

        private void SRKProcess_BrilaNia_JC005_JC006(string strEventMsg, string strConnectionString, int intTimeOffSet)
        {
            try
            {
                string strQuery = string.Empty;
                // CompareString treats null as an empty string, so a null or empty connection
                // string or message skips the insert without any log entry.
                if (Operators.CompareString(strConnectionString, string.Empty, false) != 0 && Operators.CompareString(strEventMsg, string.Empty, false) != 0)
                {
                    // Each single quote in the message is doubled so it stays inside the SQL
                    // literal. For example, offset -60 gives DATEADD(MINUTE,-60,GETDATE()), one
                    // hour before the server clock.
                    strQuery = "INSERT INTO EVENTHISTORY (Ev_Time, Ev_Message) VALUES (DATEADD(MINUTE," + intTimeOffSet.ToString() + ",GETDATE()),'" + strEventMsg.Replace("'", "''") + "')";
                    modSQL.InsertSQLRecordQuery(strQuery, strConnectionString, true);
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                modGeneralFunctions.UpdateScheduleLog("Backup Custom Method: " + ex.Message, "Schedule");
                ProjectData.ClearProjectError();
            }
        }

        #endregion
    }
}
