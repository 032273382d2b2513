' Launches an external executable to process recipe data for one batch and time window, then exits
' the application whether the launch works or not, logging any launch error to the schedule log.
Imports ZalnoLix.modGeneralFunctions
Imports AldeBex_Functions.modGeneralFunctions
Public NotInheritable Class frmRecipeDataProcessing

    Private Sub btnProcessData_Click(sender As Object, e As EventArgs) Handles btnProcessData.Click
        ' An empty batch number returns before the Try, so the Finally exit is skipped and the
        ' form stays open.
        If txtBachNo.Text.Trim = String.Empty Then
            MsgBox("PLEASE ENTER BATCH NO", vbInformation)
            txtBachNo.Focus()
            Exit Sub
        End If
        Try
            Dim objProcess As New System.Diagnostics.ProcessStartInfo
            objProcess.FileName = IO.Path.Combine(Application.StartupPath, "ActuateControl_Norsabex_AC002_1076.exe")
            objProcess.Arguments = "1" + "|" + txtBachNo.Text.Trim + "|" + TranslateDateTime(dtpStartTime.Value) + "|" + TranslateDateTime(dtpEndTime.Value)
            ' Spaces become # so the command line is not split into several arguments.
            objProcess.Arguments = objProcess.Arguments.Replace(" ", "#")
            objProcess.UseShellExecute = True
            objProcess.WindowStyle = ProcessWindowStyle.Normal
            Dim objP As Process = Process.Start(objProcess)
        Catch ex As Exception
            UpdateScheduleLog("PROCESS RECIPE DATA " + ex.Message, "Schedule")
        Finally
            Application.Exit()
        End Try

    End Sub
End Class
