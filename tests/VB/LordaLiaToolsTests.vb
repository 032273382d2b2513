Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' LordaLia's tools other than Report_Builder, driven through their own forms on a copy of Config_DB
''' (AldeBexUi.Prepare also answers each message box with Yes / OK).
''' </summary>
Public Class LordaLiaToolsTests

    Private Shared Function Root(ByVal strName As String) As String
        Dim strDir As String = Path.Combine(Path.GetTempPath(), strName & "_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        Return strDir
    End Function

    ''' <summary>
    ''' A daily data-log report of Line 1 over an SQLite source (a table in the Config_DB copy), its schedule
    ''' last run two days ago at 06:00, mailed through a local SMTP sink. Returns the schedule's folder.
    ''' </summary>
    Private Shared Function DefineSchedule(ByVal intSmtpPort As Integer) As String
        Dim strDB As String = ZalnoLix.modDeclaration.strDBPath & "Config_DB.db"
        Dim strFolder As String = Root("Schedule")
        Dim dtStart As Date = Today.AddDays(-2).AddHours(6)
        Dim strRows As String = String.Join(",", Enumerable.Range(0, 5).Select(Function(i) "('" & dtStart.AddHours(12 * i).ToString("yyyy-MM-dd HH:mm:ss") & "', " & (20 + i) & ")"))
        Assert.Equal(1, ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("CREATE TABLE ProcessLog (LogDateTime TEXT, TT101 REAL); INSERT INTO ProcessLog VALUES " & strRows & ";" &
            "INSERT INTO Source_Config (SourceId, SourceType, SourceAlias, SourceDataBase, DataTable, DateTimeCol) VALUES (7, 'SQLite', 'Plant', '" & strDB & "', 'ProcessLog', 'LogDateTime');" &
            "INSERT INTO Tag_Configuration (TagConfigId, SourceId, SourceType, TagName, TagPath, TagId) VALUES (70, 7, 'SQLite', 'TT101', 'TT101', 'TT101');" &
            "INSERT INTO Units (UnitId, UnitName, UnitCode, UnitDesc) VALUES (5, 'Line 1', 'L1', 'Line 1');" &
            "INSERT INTO Reports (ReportId, ReportName, ReportAlias, ReportCode, ReportType, PageMarigns, PageSize, ReportOutput) VALUES (9, 'Plant Log', 'Plant Log', 'PL-1', 'DL', '20,20,20,20', 'A4', 'PDF');" &
            "INSERT INTO Reports_Tables (TableId, ReportId, TableNo, TableType, ReportSection, TableSrNo, TableRows, TableCols, TablePadding, TableAlignment, CustomFunction) VALUES (90, 9, 1, 'DAT', 'DS', 1, 1, 1, '2', 1, '');" &
            "INSERT INTO Reports_Tables_Cells (CellId, TableId, ReportId, RowNo, RowSpan, ColumnNo, ColSpan, CellBgColor, CellBorder, CellAlignment, CellWidth, CellHeight, CellPadding, ControlAlignment, CellRotation) VALUES (91, 90, 9, 0, 0, 0, 0, 'White', 15, 32, 40, 0, '2,2,2,2', 32, 0);" &
            "INSERT INTO Reports_Tables_Cells_Controls (ControlId, CellId, ReportId, ControlType) VALUES (92, 91, 9, 342);" &
            "INSERT INTO Reports_Tables_Cells_Controls_Tags (ControlId, ReportId, TagConfigId, TagType, ControlText, ControlColor, ControlFonts, ControlFormat, ControlDataPosition, ReplaceTextCondition, ReplaceFontCondition, ReplaceColorCondition) VALUES (92, 9, 70, 'N', '', '#000000', 'Arial, 9pt', '2', '0', '', '', '');" &
            "INSERT INTO Reports_Schedule (ScheduleId, ScheduleName, ReportType, ReportIds, ScheduleType, ScheduleDateTime, DataDays, FolderPath, EmailOption, EmailAddress, EmailSubject, EmailContent, LastScheduleExecDate) " &
            "VALUES (3, 'Daily Plant Log', 'DL', '9', 'D', '2024-01-01 06:00:00', 1, '" & strFolder & "', '1', 'ops@localhost', 'Plant log', 'The daily log.', '" & Today.AddDays(-2).ToString("yyyy-MM-dd") & "');" &
            "INSERT INTO Reports_Schedule_Details (ScheduleId, ReportId, UnitId, Sub_UnitId, ProductId, LogIntervalType, LogInterval) VALUES (3, 9, '5', '', '', 'M', '720');" &
            "UPDATE SMTP_Config SET SMTPAddress='127.0.0.1', SMTPPort=" & intSmtpPort, "Config_DB.db", False))
        Return strFolder
    End Function

    <Fact>
    Public Sub ReportSchedule_WritesAndMailsEachMissedDayAndMovesLastScheduleExecDate()
        AldeBexUi.Prepare()
        Using objSmtp As New SmtpSink
            Dim strFolder As String = DefineSchedule(objSmtp.Port)
            Dim frmSchedule As New LordaLia.Report_Schedule
            Dim objFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            frmSchedule.GetType.GetField("strArgumentsParameter", objFlags).SetValue(frmSchedule, "3")
            frmSchedule.GetType.GetMethod("BackgroundWorker1_DoWork", objFlags).Invoke(frmSchedule, {Nothing, Nothing})

            Dim dtDay As Date = Today.AddDays(-2)
            Dim strFirst As String = "Plant_Log_Line_1_" & dtDay.ToString("ddMMyyyy") & "_0600_" & dtDay.AddDays(1).ToString("ddMMyyyy") & "_0600.pdf"
            Assert.True(File.Exists(Path.Combine(strFolder, "Data_Log", "Line_1", dtDay.Year.ToString, MonthName(dtDay.Month), strFirst)), strFirst)
            Assert.Equal(2, Directory.GetFiles(strFolder, "*.pdf", SearchOption.AllDirectories).Length)
            objSmtp.WaitFor(2)
            Assert.Contains("filename=" & strFirst, objSmtp.Mails(0) & objSmtp.Mails(1))
            Assert.Equal(Today.ToString("yyyy/MM/dd") & "  06:00:00", AldeBexUi.Query("SELECT LastScheduleExecDate FROM Reports_Schedule WHERE ScheduleId=3").Rows(0)(0))
        End Using
    End Sub

    <Fact>
    Public Sub AutoReportViewer_ListsSearchesAndDeletesTheReportFolder()
        AldeBexUi.Prepare()
        Dim strRoot As String = Root("Reports")
        Dim strMonth As String = Path.Combine(strRoot, "Data_Log", "Line_1")
        Directory.CreateDirectory(strMonth)
        For Each strFile As String In {"Log_01012024.pdf", "Log_02012024.pdf", "Log_03012024.pdf"}
            File.WriteAllText(Path.Combine(strMonth, strFile), "%PDF")
        Next
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("UPDATE ApplicationSetup SET FilePath='" & strRoot & "'", "Config_DB.db", False)

        Dim frmViewer As New LordaLia.AutoReportViewer
        frmViewer.Show()
        Dim objNode As TreeNode = frmViewer.tvFilePath.Nodes(0)
        objNode.Expand()
        objNode.Nodes(0).Expand()
        frmViewer.tvFilePath.SelectedNode = objNode.Nodes(0).Nodes(0)
        frmViewer.btnView.PerformClick()
        Assert.Equal(3, frmViewer.dgvFileDtl.Rows.Count)

        frmViewer.txtSearchFile.Text = "_02"
        frmViewer.btnSearch.PerformClick()
        Assert.Equal({"Log_02012024.pdf"}, frmViewer.dgvFileDtl.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString).ToArray)

        frmViewer.btnView.PerformClick()
        For Each objRow As DataGridViewRow In frmViewer.dgvFileDtl.Rows
            objRow.Cells("checkBoxColumn").Value = objRow.Cells(0).Value <> "Log_02012024.pdf"
        Next
        frmViewer.btnDelete.PerformClick()
        Assert.Equal({"Log_02012024.pdf"}, Directory.GetFiles(strMonth).Select(Function(f) Path.GetFileName(f)).ToArray)
        Assert.Equal(1, frmViewer.dgvFileDtl.Rows.Count)
        frmViewer.Hide()
        frmViewer.Dispose()
    End Sub

    <Fact>
    Public Sub RecipeDataProcessing_StartsTheActuateControlToolWithTheBatch()
        AldeBexUi.Prepare()
        ' A script in the tool's place records the argument it is started with.
        Dim strTool As String = Path.Combine(Application.StartupPath, "ActuateControl_Norsabex_AC002_1076.exe")
        Dim strArgs As String = Path.Combine(Root("Recipe"), "args.txt")
        File.WriteAllText(strTool, "#!/bin/sh" & vbLf & "echo ""$@"" > '" & strArgs & "'" & vbLf)
        Process.Start("chmod", "+x """ & strTool & """").WaitForExit()

        Dim frmRecipe As New LordaLia.frmRecipeDataProcessing
        frmRecipe.Show()
        frmRecipe.dtpStartTime.Value = New Date(2024, 1, 5, 10, 0, 0)
        frmRecipe.dtpEndTime.Value = New Date(2024, 1, 5, 11, 30, 0)
        frmRecipe.txtBachNo.Text = "B 12"
        frmRecipe.btnProcessData.PerformClick()
        For intWait As Integer = 1 To 50
            If File.Exists(strArgs) Then Exit For
            AldeBexUi.Pump(100)
        Next
        Assert.Equal("1|B#12|2024-01-05#10:00:00|2024-01-05#11:30:00", File.ReadAllText(strArgs).Trim)
        File.Delete(strTool)
    End Sub

End Class

''' <summary>A local SMTP server that keeps the DATA of each mail it is sent.</summary>
Public Class SmtpSink
    Implements IDisposable
    Private ReadOnly objListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    Public ReadOnly Mails As New List(Of String)

    Public Sub New()
        objListener.Start()
        Dim objThread As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        objThread.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(objListener.LocalEndpoint, Net.IPEndPoint).Port
        End Get
    End Property

    Private Sub Serve()
        Try
            Do
                Using objClient As Net.Sockets.TcpClient = objListener.AcceptTcpClient, objReader As New StreamReader(objClient.GetStream), objWriter As New StreamWriter(objClient.GetStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                    objWriter.WriteLine("220 sink")
                    Dim strLine As String = objReader.ReadLine
                    Do While strLine IsNot Nothing AndAlso Not strLine.ToUpper.StartsWith("QUIT")
                        If strLine.ToUpper.StartsWith("DATA") Then
                            objWriter.WriteLine("354 go")
                            Dim objMail As New Text.StringBuilder
                            strLine = objReader.ReadLine
                            Do Until strLine = "."
                                objMail.AppendLine(strLine)
                                strLine = objReader.ReadLine
                            Loop
                            SyncLock Mails
                                Mails.Add(objMail.ToString)
                            End SyncLock
                        End If
                        objWriter.WriteLine("250 ok")
                        strLine = objReader.ReadLine
                    Loop
                    objWriter.WriteLine("221 bye")
                End Using
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Public Sub WaitFor(ByVal intCount As Integer)
        For intWait As Integer = 1 To 50
            If Mails.Count >= intCount Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(intCount, Mails.Count)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        objListener.Stop()
    End Sub
End Class
