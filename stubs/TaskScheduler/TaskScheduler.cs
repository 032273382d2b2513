// Stands in for Windows Task Scheduler (namespace Microsoft.Win32.TaskScheduler): registered tasks kept as text files in a folder.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Configuration;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;

namespace Microsoft.Win32.TaskScheduler
{
    public enum TaskLogonType { S4U = 2 }
    public enum TaskRunLevel { Highest = 1 }
    public enum TaskInstancesPolicy { StopExisting = 3 }
    public enum TaskTriggerType { Daily = 2, Weekly = 3, Monthly = 4 }
    [Flags] public enum DaysOfTheWeek : short { Sunday = 1, AllDays = 127 }
    [Flags] public enum MonthsOfTheYear : short { AllMonths = 4095 }

    public class RegistrationInfo { public string Author { get; set; } public string Description { get; set; } }
    public class TaskPrincipal { public TaskLogonType LogonType { get; set; } public TaskRunLevel RunLevel { get; set; } }
    public class TaskSettings { public TaskInstancesPolicy MultipleInstances { get; set; } }
    public class RepetitionPattern { public TimeSpan Interval { get; set; } public TimeSpan Duration { get; set; } }

    public abstract class Trigger : IDisposable
    {
        protected Trigger() { Enabled = true; Repetition = new RepetitionPattern(); }
        public abstract TaskTriggerType TriggerType { get; }
        public bool Enabled { get; set; }
        public DateTime StartBoundary { get; set; }
        public RepetitionPattern Repetition { get; private set; }
        public void Dispose() { }

        /// <summary>Whether the trigger fires on this day (at StartBoundary's time of day).</summary>
        internal abstract bool FiresOn(DateTime day);
        internal abstract string SaveFields();

        internal string Save()
        {
            return TriggerType + ";Enabled=" + Enabled + ";Start=" + StartBoundary.ToString(TaskFile.strTimeFormat, CultureInfo.InvariantCulture) + ";RepeatMinutes=" + Repetition.Interval.TotalMinutes.ToString(CultureInfo.InvariantCulture)
                + ";RepeatForMinutes=" + Repetition.Duration.TotalMinutes.ToString(CultureInfo.InvariantCulture) + ";" + SaveFields();
        }

        internal static Trigger Load(string strLine)
        {
            string[] strParts = strLine.Split(';');
            Dictionary<string, string> dicFields = strParts.Skip(1).Select(p => p.Split(new[] { '=' }, 2)).ToDictionary(p => p[0], p => p[1]);
            Trigger objTrigger;
            if (strParts[0] == "Daily") objTrigger = new DailyTrigger(short.Parse(dicFields["DaysInterval"]));
            else if (strParts[0] == "Weekly") objTrigger = new WeeklyTrigger((DaysOfTheWeek)short.Parse(dicFields["Days"]), short.Parse(dicFields["WeeksInterval"]));
            else
            {
                var objMonthly = new MonthlyTrigger(1, (MonthsOfTheYear)short.Parse(dicFields["Months"]));
                objMonthly.DaysOfMonth = dicFields["Days"].Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries).Select(int.Parse).ToArray();
                objMonthly.RunOnLastDayOfMonth = bool.Parse(dicFields["LastDay"]);
                objTrigger = objMonthly;
            }
            objTrigger.Enabled = bool.Parse(dicFields["Enabled"]);
            objTrigger.StartBoundary = DateTime.ParseExact(dicFields["Start"], TaskFile.strTimeFormat, CultureInfo.InvariantCulture);
            objTrigger.Repetition.Interval = TimeSpan.FromMinutes(double.Parse(dicFields["RepeatMinutes"], CultureInfo.InvariantCulture));
            objTrigger.Repetition.Duration = TimeSpan.FromMinutes(double.Parse(dicFields["RepeatForMinutes"], CultureInfo.InvariantCulture));
            return objTrigger;
        }
    }

    public class DailyTrigger : Trigger
    {
        public DailyTrigger(short daysInterval = 1) { DaysInterval = daysInterval; }
        public override TaskTriggerType TriggerType { get { return TaskTriggerType.Daily; } }
        public short DaysInterval { get; set; }
        internal override bool FiresOn(DateTime day) { return (day - StartBoundary.Date).Days % Math.Max((short)1, DaysInterval) == 0; }
        internal override string SaveFields() { return "DaysInterval=" + DaysInterval; }
    }

    public class WeeklyTrigger : Trigger
    {
        public WeeklyTrigger(DaysOfTheWeek daysOfWeek = DaysOfTheWeek.Sunday, short weeksInterval = 1) { DaysOfWeek = daysOfWeek; WeeksInterval = weeksInterval; }
        public override TaskTriggerType TriggerType { get { return TaskTriggerType.Weekly; } }
        public DaysOfTheWeek DaysOfWeek { get; set; }
        public short WeeksInterval { get; set; }
        internal override bool FiresOn(DateTime day)
        {
            return ((int)DaysOfWeek & (1 << (int)day.DayOfWeek)) != 0 && (day - StartBoundary.Date).Days / 7 % Math.Max((short)1, WeeksInterval) == 0;
        }
        internal override string SaveFields() { return "Days=" + (short)DaysOfWeek + ";WeeksInterval=" + WeeksInterval; }
    }

    public class MonthlyTrigger : Trigger
    {
        public MonthlyTrigger(int dayOfMonth = 1, MonthsOfTheYear monthsOfYear = MonthsOfTheYear.AllMonths) { DaysOfMonth = new[] { dayOfMonth }; MonthsOfYear = monthsOfYear; }
        public override TaskTriggerType TriggerType { get { return TaskTriggerType.Monthly; } }
        public int[] DaysOfMonth { get; set; }
        public MonthsOfTheYear MonthsOfYear { get; set; }
        public bool RunOnLastDayOfMonth { get; set; }
        internal override bool FiresOn(DateTime day)
        {
            bool blnLastDay = RunOnLastDayOfMonth && day.AddDays(1).Month != day.Month;
            return ((int)MonthsOfYear & (1 << (day.Month - 1))) != 0 && (blnLastDay || (DaysOfMonth ?? new int[0]).Contains(day.Day));
        }
        internal override string SaveFields() { return "Months=" + (short)MonthsOfYear + ";Days=" + string.Join(",", DaysOfMonth ?? new int[0]) + ";LastDay=" + RunOnLastDayOfMonth; }
    }

    public class Action { }

    public class ExecAction : Action
    {
        public ExecAction(string path, string arguments = null, string workingDirectory = null) { Path = path; Arguments = arguments; WorkingDirectory = workingDirectory; }
        public string Path { get; set; }
        public string Arguments { get; set; }
        public string WorkingDirectory { get; set; }
    }

    public class TriggerCollection : List<Trigger> { }
    public class ActionCollection : List<Action> { }

    public class TaskDefinition : IDisposable
    {
        public RegistrationInfo RegistrationInfo { get; } = new RegistrationInfo();
        public TaskPrincipal Principal { get; } = new TaskPrincipal();
        public TaskSettings Settings { get; } = new TaskSettings();
        public TriggerCollection Triggers { get; } = new TriggerCollection();
        public ActionCollection Actions { get; } = new ActionCollection();
        public void Dispose() { }
    }

    /// <summary>
    /// Only Name, Definition and NextRunTime exist here, while the library's Task also has members
    /// such as Enabled, State, LastRunTime and Run.
    /// </summary>
    public class Task
    {
        internal Task(string name, TaskDefinition definition) { Name = name; Definition = definition; }
        public string Name { get; private set; }
        public TaskDefinition Definition { get; private set; }

        /// <summary>The next start of an enabled trigger after now (within about 5 years), else DateTime.MinValue.</summary>
        public DateTime NextRunTime
        {
            get
            {
                DateTime dtNow = DateTime.Now;
                IEnumerable<DateTime> lstTimes = Definition.Triggers.Where(t => t.Enabled).Select(t =>
                {
                    // Repetition is not looked at, so each trigger yields only its first start of
                    // a day. Task Scheduler also counts the starts repeated every
                    // Repetition.Interval within Repetition.Duration.
                    for (DateTime dtDay = (dtNow > t.StartBoundary ? dtNow : t.StartBoundary).Date; dtDay < dtNow.AddYears(5); dtDay = dtDay.AddDays(1))
                    {
                        DateTime dtRun = dtDay + t.StartBoundary.TimeOfDay;
                        if (dtRun >= t.StartBoundary && dtRun > dtNow && t.FiresOn(dtDay)) return dtRun;
                    }
                    return DateTime.MaxValue;
                }).Where(d => d != DateTime.MaxValue);
                return lstTimes.Any() ? lstTimes.Min() : DateTime.MinValue;
            }
        }
    }

    public class TaskCollection : List<Task> { }

    /// <summary>
    /// The folder named by the appSettings key "TaskFolder" of the running program's config (relative paths
    /// from the program's folder), else Tasks beside the program. Each task is the text file
    /// &lt;name&gt;.task: Author=, Description=, Command= (path and arguments, to run by hand), Path=,
    /// Arguments=, and one Trigger= line per trigger.
    /// </summary>
    internal static class TaskFile
    {
        internal const string strTimeFormat = "yyyy-MM-dd HH:mm:ss";

        internal static string FolderPath
        {
            get
            {
                string strFolder = ConfigurationManager.AppSettings["TaskFolder"];
                return Path.Combine(System.Windows.Forms.Application.StartupPath, string.IsNullOrEmpty(strFolder) ? "Tasks" : strFolder);
            }
        }

        internal static string FileOf(string strName) { return Path.Combine(FolderPath, strName + ".task"); }

        /// <summary>
        /// Neither Principal (logon type, run level) nor Settings (MultipleInstances) is written,
        /// and neither is any action other than ExecAction, so a task read back gets the default
        /// values for them. Task Scheduler keeps the whole definition.
        /// </summary>
        internal static void Save(string strName, TaskDefinition objDefinition)
        {
            var lstLines = new List<string> { "Author=" + objDefinition.RegistrationInfo.Author, "Description=" + objDefinition.RegistrationInfo.Description };
            foreach (ExecAction objAction in objDefinition.Actions.OfType<ExecAction>())
            {
                lstLines.Add("Command=\"" + objAction.Path + "\" " + objAction.Arguments);
                lstLines.Add("Path=" + objAction.Path);
                lstLines.Add("Arguments=" + objAction.Arguments);
            }
            lstLines.AddRange(objDefinition.Triggers.Select(t => "Trigger=" + t.Save()));
            Directory.CreateDirectory(FolderPath);
            File.WriteAllLines(FileOf(strName), lstLines);
        }

        internal static Task Load(string strFile)
        {
            var objDefinition = new TaskDefinition();
            ExecAction objAction = null;
            foreach (string strLine in File.ReadAllLines(strFile))
            {
                string[] strPair = strLine.Split(new[] { '=' }, 2);
                if (strPair.Length < 2) continue;
                if (strPair[0] == "Author") objDefinition.RegistrationInfo.Author = strPair[1];
                else if (strPair[0] == "Description") objDefinition.RegistrationInfo.Description = strPair[1];
                else if (strPair[0] == "Path") objDefinition.Actions.Add(objAction = new ExecAction(strPair[1]));
                else if (strPair[0] == "Arguments" && objAction != null) objAction.Arguments = strPair[1];
                else if (strPair[0] == "Trigger") objDefinition.Triggers.Add(Trigger.Load(strPair[1]));
            }
            return new Task(Path.GetFileNameWithoutExtension(strFile), objDefinition);
        }
    }

    public class TaskFolder
    {
        internal TaskFolder() { }

        /// <summary>
        /// Registering only writes the file and reads it back, and nothing starts the action at its
        /// trigger times. Task Scheduler runs a registered task on its schedule.
        /// </summary>
        public Task RegisterTaskDefinition(string path, TaskDefinition definition)
        {
            TaskFile.Save(path, definition);
            return TaskFile.Load(TaskFile.FileOf(path));
        }

        public TaskCollection GetTasks(Regex filter = null)
        {
            var colTasks = new TaskCollection();
            if (!Directory.Exists(TaskFile.FolderPath)) return colTasks;
            colTasks.AddRange(Directory.GetFiles(TaskFile.FolderPath, "*.task").Select(TaskFile.Load).Where(t => filter == null || filter.IsMatch(t.Name)));
            return colTasks;
        }

        /// <summary>Throws when no such task is registered.</summary>
        public void DeleteTask(string name)
        {
            Task objTask = GetTasks().FirstOrDefault(t => string.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase));
            if (objTask == null) throw new FileNotFoundException("The task does not exist: " + name);
            File.Delete(TaskFile.FileOf(objTask.Name));
        }
    }

    public class TaskService : IDisposable
    {
        public TaskFolder RootFolder { get; } = new TaskFolder();
        public TaskDefinition NewTask() { return new TaskDefinition(); }

        /// <summary>Nothing when no task of that name is registered.</summary>
        public Task GetTask(string taskPath)
        {
            return RootFolder.GetTasks().FirstOrDefault(t => string.Equals(t.Name, taskPath, StringComparison.OrdinalIgnoreCase));
        }

        public void Dispose() { }
    }
}
