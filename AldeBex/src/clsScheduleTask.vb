' Creates, updates, reads and deletes Windows scheduled tasks in the root folder through the
' TaskScheduler library's TaskService. The task type "D", "W" or "M" picks a daily, weekly or
' monthly trigger. Weekly and monthly settings come from the public fields, so callers set those
' before CreateTask or UpdateTask. Write methods return "1" on success or the exception message on
' failure. Each method opens its own TaskService and disposes it in Finally.
Imports System.IO
Imports Microsoft.Win32.TaskScheduler
Imports System.Reflection


Public Class clsScheduleTask
    Dim strAuthor As String = "Reporting Application"
    Dim objTaskService As TaskService
    Dim objAction
    Dim objTaskDefinition As TaskDefinition
    Dim objTask
    Dim objTrigger
    Dim objDailyTriggers As DailyTrigger
    Dim objWeeklyTrigger As WeeklyTrigger
    Dim objMonthlyTrigger As MonthlyTrigger

    ''' <summary>
    ''' Inputs for weekly and monthly triggers. They are read only by CreateTask and UpdateTask.
    ''' </summary>
    Public objDaysOfTheWeek As DaysOfTheWeek
    Public objMonthsOfTheYear As MonthsOfTheYear
    Public objDaysOfMonth As Integer()
    Public blnLastDay As Boolean

    ''' <summary>
    ''' Any task type other than D, W or M still registers the task, only with no trigger. Optional
    ''' intRepetitionInterval is in minutes and only applies to daily tasks.
    ''' </summary>
    Public Function CreateTask(strTaksType As String, strTaskName As String, strDescription As String, strArguments As String, startDate As Date, enabled As Boolean, Optional intRepetitionInterval As Integer = 0) As String
        Dim strResult As String = "0"

        Try

            ' Numbered log entries mark how far task creation got before a failure.
            AldeBex_Class.modReportFunctions.WriteErrorLogFile("1")
            objTaskService = New TaskService
            objTaskDefinition = objTaskService.NewTask

            objTaskDefinition.RegistrationInfo.Author = strAuthor
            objTaskDefinition.RegistrationInfo.Description = strDescription
            ' S4U lets the task run under the account without a stored password.
            objTaskDefinition.Principal.LogonType = TaskLogonType.S4U
            'get rid of the error code 267014 by limiting the task such that it will only run when the user is logged in and with High privelege
            'https://stackoverflow.com/questions/28087633/c-sharp-task-scheduler-task-does-not-run-when-triggered-manually
            'https://docs.microsoft.com/en-us/windows/win32/api/taskschd/ne-taskschd-task_run_level
            objTaskDefinition.Principal.RunLevel = TaskRunLevel.Highest
            '// Do not allow more than one instance of the scheduled time.
            objTaskDefinition.Settings.MultipleInstances = TaskInstancesPolicy.StopExisting

            AldeBex_Class.modReportFunctions.WriteErrorLogFile("2")

            'Trigger Task by Schedule Type (Daily-Weekly-Monthly)
            If strTaksType = "D" Then
                ' A daily trigger firing every day from the translated start time.
                objDailyTriggers = New DailyTrigger(1)
                objDailyTriggers.StartBoundary = AldeBex_Functions.modGeneralFunctions.TranslateDateTime(startDate)
                objDailyTriggers.DaysInterval = 1
                objDailyTriggers.Enabled = enabled

                'For every X day Repeat data collection process for X minutes after execution.
                If intRepetitionInterval > 0 Then
                    ' Example: 30 repeats the run every 30 minutes for a one-day span after each
                    ' daily start.
                    objDailyTriggers.Repetition.Interval = TimeSpan.FromMinutes(intRepetitionInterval)
                    objDailyTriggers.Repetition.Duration = TimeSpan.FromDays(1) 'Repeat the task indefinitely
                End If

                objTaskDefinition.Triggers.Add(objDailyTriggers)
            ElseIf strTaksType = "W" Then
                ' The Sunday passed here is replaced by objDaysOfTheWeek two lines below.
                objWeeklyTrigger = New WeeklyTrigger(DaysOfTheWeek.Sunday, 1)
                objWeeklyTrigger.StartBoundary = startDate
                objWeeklyTrigger.DaysOfWeek = objDaysOfTheWeek
                objWeeklyTrigger.Enabled = enabled
                objTaskDefinition.Triggers.Add(objWeeklyTrigger)
            ElseIf strTaksType = "M" Then
                ' The months and days given here are overwritten by the public fields below.
                objMonthlyTrigger = New MonthlyTrigger(1, MonthsOfTheYear.AllMonths)
                objMonthlyTrigger.StartBoundary = startDate
                objMonthlyTrigger.RunOnLastDayOfMonth = blnLastDay

                If blnLastDay = True Then
                    ' If objDaysOfMonth is Nothing, reading Length throws, and the message is
                    ' returned as the result.
                    If objDaysOfMonth.Length = 0 Then
                        Dim objDays(-1) As Integer
                        objMonthlyTrigger.DaysOfMonth = objDays
                    Else
                        objMonthlyTrigger.DaysOfMonth = objDaysOfMonth
                    End If
                Else
                    objMonthlyTrigger.DaysOfMonth = objDaysOfMonth
                End If

                objMonthlyTrigger.MonthsOfYear = objMonthsOfTheYear
                objMonthlyTrigger.Enabled = enabled
                objTaskDefinition.Triggers.Add(objMonthlyTrigger)
            End If

            AldeBex_Class.modReportFunctions.WriteErrorLogFile("3")

            'Trigger Task by the Task Method (Manual or Schedule)
            objAction = New ExecAction(Assembly.GetExecutingAssembly.Location, Nothing, Nothing)
            ' The task runs the executing assembly unless strSchedularFilePath names a file that
            ' exists, in which case that file runs instead.
            If strSchedularFilePath <> String.Empty Then
                If System.IO.File.Exists(strSchedularFilePath) = True Then
                    objAction = New ExecAction(strSchedularFilePath, Nothing, Nothing)
                End If
            End If

            AldeBex_Class.modReportFunctions.WriteErrorLogFile("4")
            ' The caller's argument string is attached to whichever executable was chosen.
            objAction.Arguments = strArguments
            objTaskDefinition.Actions.Add(objAction)

            'Register Task
            AldeBex_Class.modReportFunctions.WriteErrorLogFile("5")
            ' Registration under strTaskName in the root folder is the step that makes the task
            ' visible to Windows.
            objTaskService.RootFolder.RegisterTaskDefinition(strTaskName, objTaskDefinition)

            AldeBex_Class.modReportFunctions.WriteErrorLogFile("6")
            strResult = "1"
        Catch ex As Exception
            strResult = ex.Message.ToString
        Finally
            ' Runs after both success and failure, so the service is released even when
            ' registration throws.
            If objTaskDefinition IsNot Nothing Then objTaskDefinition.Dispose()
            If objWeeklyTrigger IsNot Nothing Then objWeeklyTrigger.Dispose()
            If objDailyTriggers IsNot Nothing Then objDailyTriggers.Dispose()
            If objTaskService IsNot Nothing Then objTaskService.Dispose()
        End Try

        Return strResult
    End Function


    ''' <summary>
    ''' Only triggers whose type matches strTaksType are changed, and no trigger is added when none
    ''' match. A missing task registers nothing and still returns "1". Unlike CreateTask, startDate
    ''' is applied directly and the repetition duration is left as stored.
    ''' </summary>
    Public Function UpdateTask(strTaksType As String, strTaskName As String, strDescription As String, strArguments As String, startDate As Date, enabled As Boolean, Optional intRepetitionInterval As Integer = 0) As String
        Dim strResult As String = "0"

        Try
            objTaskService = New TaskService

            'Enable the task assuming it is in the current time.
            objTask = objTaskService.GetTask(strTaskName)
            If objTask IsNot Nothing Then
                objTaskDefinition = objTask.Definition

                ' Each matching trigger is changed in place inside the definition that is
                ' re-registered below.
                For Each objTrigger As Trigger In objTask.Definition.Triggers
                    If strTaksType = "D" Then
                        If objTrigger.TriggerType = TaskTriggerType.Daily Then
                            objDailyTriggers = CType(objTrigger, DailyTrigger)

                            objDailyTriggers.StartBoundary = startDate
                            objDailyTriggers.Enabled = enabled

                            'For every X day Repeat data collection process for X minutes after execution.
                            If intRepetitionInterval > 0 Then
                                ' Only the interval changes. The repetition duration keeps its
                                ' existing value.
                                objDailyTriggers.Repetition.Interval = TimeSpan.FromMinutes(intRepetitionInterval)
                            End If

                            objDailyTriggers.DaysInterval = 1
                        End If
                    ElseIf strTaksType = "W" Then
                        If objTrigger.TriggerType = TaskTriggerType.Weekly Then
                            objWeeklyTrigger = CType(objTrigger, WeeklyTrigger)

                            objWeeklyTrigger.StartBoundary = startDate
                            objWeeklyTrigger.DaysOfWeek = objDaysOfTheWeek
                            objWeeklyTrigger.Enabled = enabled
                        End If
                    ElseIf strTaksType = "M" Then
                        If objTrigger.TriggerType = TaskTriggerType.Monthly Then
                            objMonthlyTrigger = CType(objTrigger, MonthlyTrigger)

                            objMonthlyTrigger.StartBoundary = startDate

                            If blnLastDay = True Then
                                If objDaysOfMonth.Length = 0 Then
                                    Dim objDays(-1) As Integer
                                    objMonthlyTrigger.DaysOfMonth = objDays
                                Else
                                    objMonthlyTrigger.DaysOfMonth = objDaysOfMonth
                                End If
                            Else
                                objMonthlyTrigger.DaysOfMonth = objDaysOfMonth
                            End If

                            ' RunOnLastDayOfMonth is set after DaysOfMonth, so both parts of the
                            ' monthly setting come from the current fields.
                            objMonthlyTrigger.RunOnLastDayOfMonth = blnLastDay
                            objMonthlyTrigger.MonthsOfYear = objMonthsOfTheYear
                            objMonthlyTrigger.Enabled = enabled
                        End If
                    End If
                Next

                objTaskService.RootFolder.RegisterTaskDefinition(strTaskName, objTaskDefinition)
            End If

            strResult = "1"
        Catch ex As Exception
            strResult = ex.Message
        Finally
            If objTaskDefinition IsNot Nothing Then objTaskDefinition.Dispose()
            If objWeeklyTrigger IsNot Nothing Then objWeeklyTrigger.Dispose()
            If objDailyTriggers IsNot Nothing Then objDailyTriggers.Dispose()
            If objTaskService IsNot Nothing Then objTaskService.Dispose()
        End Try

        Return strResult

    End Function

    ''' <summary>
    ''' Returns the task's next run time as text if the task has at least one trigger. It returns an
    ''' empty string if the task is missing, has no triggers, or the lookup throws.
    ''' </summary>
    Public Function GetTaskSchedule(strTaskName As String) As String
        Dim strResult As String = String.Empty

        Try
            objTaskService = New TaskService
            objTask = objTaskService.GetTask(strTaskName)


            If objTask IsNot Nothing Then
                For Each objTrigger As Trigger In objTask.Definition.Triggers

                    strResult = objTask.NextRunTime
                    ' Exit Try leaves after the first trigger, and the Finally block still
                    ' disposes the service.
                    Exit Try
                Next
            End If

        Catch ex As Exception
        Finally
            If objTaskService IsNot Nothing Then objTaskService.Dispose()
        End Try

        Return strResult
    End Function

    ''' <summary>
    ''' Finds the task by a case-insensitive name match, then deletes it by the name as given.
    ''' Returns "1" when no task matched too.
    ''' </summary>
    Public Function DeleteTask(strTaskName As String) As String
        Dim strResult As String = "0"

        Try
            objTaskService = New TaskService
            objTask = objTaskService.RootFolder.GetTasks(Nothing).Where(Function(A) A.Name.ToLower = strTaskName.ToLower).FirstOrDefault

            If objTask IsNot Nothing Then
                objTaskService.RootFolder.DeleteTask(strTaskName)
            End If

            strResult = "1"
        Catch ex As Exception
            strResult = ex.Message
        Finally
            If objTaskService IsNot Nothing Then objTaskService.Dispose()
        End Try

        Return strResult
    End Function

    ''' <summary>
    ''' Looks up a root-folder task by case-insensitive name. Returns Nothing when none matches or
    ''' the lookup throws.
    ''' </summary>
    Public Function GetTask(strTaskName As String) As Task
        Dim objFoundTask As Task

        Try
            objTaskService = New TaskService
            objTask = objTaskService.RootFolder.GetTasks(Nothing).Where(Function(A) A.Name.ToLower = strTaskName.ToLower).FirstOrDefault
            objFoundTask = objTask

        Catch ex As Exception
            objFoundTask = Nothing
        Finally
            If objTaskService IsNot Nothing Then objTaskService.Dispose()
        End Try

        Return objFoundTask
    End Function


    ''' <summary>
    ''' Only a first trigger that is weekly and enabled produces a date. Every other case, including
    ''' exceptions, yields the fallback text.
    ''' </summary>
    Public Function GetNextScheduleTaskDate(strTaskName As String) As String
        Try
            objTask = GetTask(strTaskName)

            If objTask IsNot Nothing Then
                objTrigger = CType(objTask, Task).Definition.Triggers.FirstOrDefault

                If objTrigger IsNot Nothing Then 'means the task has triggered dates
                    If objTrigger.TriggerType = TaskTriggerType.Weekly Then
                        If objTrigger.Enabled Then
                            Dim objWeeklyTrigger As WeeklyTrigger = CType(objTrigger, WeeklyTrigger)

                            ' Format: year, abbreviated month with a dot, two-digit day and
                            ' weekday name, then "at" and a 24-hour time. Month and day names
                            ' follow the current culture.
                            Return CDate(objTask.NextRunTime).ToString("yyyy MMM. dd dddd 'at ' HH:mm")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        Return "no scheduled date!"
    End Function

End Class
