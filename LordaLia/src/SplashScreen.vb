' Runs the application's startup on a splash form: a single timer tick opens the SQLite
' configuration database, settles the license flag, opens one main form chosen by
' intApplicationType and prunes old cache files. The license state sits in module variables shared
' with the imported modules: strApplicationLicense, intConfiguredTagCount and intLicenseTagCount.
' Those variables are read after CheckApplicationSetup runs, and CheckTempLicense can only move
' the flag from "NL" to "L". ApplicationCorrection separately writes per-unit tag and header rows
' for a report's unit table into the configuration database. Every step after the connection
' depends on ConnectSQLiteDatbase returning an empty string.
Imports ZalnoLix.modDeclaration
Imports ZalnoLix.modGeneralFunctions
Imports ZalnoLix.modSQLite
Imports System.IO
Imports ZalnoLix
Imports ZalnoLix.modProjectFuntion

Public NotInheritable Class SplashScreen

    Dim strDateTime As DateTime

    ''' <summary>
    ''' The timer is disabled first so the startup sequence runs once even if another tick is
    ''' pending while message boxes are open. The order matters: instance check, then database
    ''' connection, then license evaluation, then the main form, then cache cleanup.
    ''' </summary>
    Private Sub tmrDatabaseConnection_Tick(sender As Object, e As EventArgs) Handles tmrDatabaseConnection.Tick
        tmrDatabaseConnection.Enabled = False
        ' Only application type 0 removes other running copies of this executable; the scheduler
        ' and utility types may run next to each other.
        If intApplicationType = 0 Then
            CheckForExistingInstance()
        End If
        ' An empty return means the connection succeeded; any other text is the error message
        ' shown in the Else branch before the process ends.
        Dim strValue As String = ConnectSQLiteDatbase()
        If strValue = String.Empty Then
            CheckApplicationSetup(True)
            ' If more tags are configured than the license allows, the license is downgraded to
            ' "NL". The upgrade message is shown only when an activation key is already stored in
            ' the first setup row.
            If intConfiguredTagCount > intLicenseTagCount Then
                strApplicationLicense = "NL"
                If ApplicationSetup_DT IsNot Nothing AndAlso ApplicationSetup_DT.Rows.Count > 0 AndAlso ApplicationSetup_DT.Rows(0)("ActivationKey").ToString <> String.Empty Then
                    MsgBox(strLicenseUpgradeMsg)
                End If
            End If
            ' A downgraded or unlicensed state can still be lifted to "L" by a temporary license
            ' file found next to the executable.
            If strApplicationLicense = "NL" Then
                CheckTempLicense()
            End If
            ' Types 1 to 7, 9, 10 and 12 each open a dedicated form. Type 0, 8, 11 and any other
            ' value fall through to Report_Builder.
            If intApplicationType = 1 Then
                Report_Schedule.Show()
            ElseIf intApplicationType = 2 Then
                CSV_Schedular.Show()
            ElseIf intApplicationType = 3 Then
                Restore_DataBase.Show()
            ElseIf intApplicationType = 4 Then
                CSV_Schedular_Selretec.Show()
            ElseIf intApplicationType = 5 Then
                ActuateControl_Norsabex_AC002_1076.Show()
            ElseIf intApplicationType = 6 Then
                frmRecipeDataProcessing.Show()
            ElseIf intApplicationType = 7 Then
                ActuateControl_Norsabex_AC002_1080.Show()
            ElseIf intApplicationType = 9 Then
                CalvoTro_AlmeDor_132.Show()
            ElseIf intApplicationType = 10 Then
                AutoReportViewer.Show()
            ElseIf intApplicationType = 12 Then
                Velledex_Jalvero_87432626.Show()
            Else
                Report_Builder.Show()
            End If
            DeleteCacheFiles()
            Me.Hide()
        Else
            MsgBox(strValue, MsgBoxStyle.Information)
            End
        End If
    End Sub

    ''' <summary>
    ''' Reads only the first line of the license file and decrypts it. The first "|"-separated field
    ''' is parsed as a date with the usual VB string-to-date conversion. The branch depends on
    ''' whether the decrypted text contains "E": in that case the allowed age is 2 days, otherwise
    ''' 5. For example, a stored date 3 days before today gives DateDiff = 3, which is over 2, so an
    ''' "E" license stays "NL"; the same date without "E" gives 3 ≤ 5 and sets "L".
    ''' </summary>
    Private Sub CheckTempLicense()
        Dim strLicenseFile As String = System.Windows.Forms.Application.StartupPath + "\PeltetraLT.dll"
        ' A missing file or a license that is already "L" leaves the flag untouched.
        If strApplicationLicense = "NL" And File.Exists(strLicenseFile) Then
            Dim sr As New StreamReader(strLicenseFile)
            Dim strLicense As String = sr.ReadLine()
            sr.Close()

            If clsCryptography.Decrypt(strLicense).Contains("E").ToString Then
                Dim licen() As String = clsCryptography.Decrypt(strLicense).ToString.Split("|")
                Dim dtLicense As Date = licen(0).ToString.Replace("E", "")
                If DateAndTime.DateDiff(DateInterval.Day, dtLicense, DateAndTime.Now.Date()) > 2 Then
                Else
                    strApplicationLicense = "L"
                End If
            ElseIf clsCryptography.Decrypt(strLicense).Contains("E").ToString = False Then
                Dim licen() As String = clsCryptography.Decrypt(strLicense).ToString.Split("|")
                Dim dtLicense As Date = licen(0).ToString.Replace("|", "")
                If DateAndTime.DateDiff(DateInterval.Day, dtLicense, DateAndTime.Now.Date()) > 5 Then
                Else
                    strApplicationLicense = "L"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The splash background is optional: without the image file the form keeps its designer
    ''' background.
    ''' </summary>
    Private Sub SplashScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If File.Exists(Application.StartupPath + "\Images\SplashScreen.jpg") Then
            Me.BackgroundImage = Image.FromFile((Application.StartupPath + "\Images\SplashScreen.jpg").Replace("\", IO.Path.DirectorySeparatorChar))
        End If

    End Sub

    ''' <summary>
    ''' Looks up every process with the same name as this one and kills each one whose Id differs,
    ''' so the instance that runs this check is the one that survives, whether the others started
    ''' earlier or later. A failure to kill one process is shown in a message box, and the loop goes
    ''' on to the rest.
    ''' </summary>
    Public Sub CheckForExistingInstance()
        Dim currentProcess As Process = Process.GetCurrentProcess()
        Dim processes() As Process = Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName)
        processes.OrderBy(Function(x) x.StartTime)

        If processes.Length > 1 Then
            For Each singleProcess As Process In processes
                Try
                    If singleProcess.Id <> currentProcess.Id Then
                        singleProcess.Kill()
                    End If
                Catch ex As System.Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information)
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds per-unit tag rows for a report's 'SUT' table in the 'DS' section. Row-1 controls of
    ''' type 342 get value, limit and status conditions, and row-0 controls of type 380 get header
    ''' captions. Tag names are derived from each unit's UnitName, and their TagConfigIds are looked
    ''' up in Tag_Configuration.
    ''' </summary>
    Private Sub ApplicationCorrection(ByVal intReportId As Int64)
        Dim strQuery, strColumnName As String
        Dim ReportStructure_DT As Object
        Dim Units_DT As DataTable
        Dim Temp_DT, RH_DT As DataTable
        Dim ReportStructureUnit_DT As DataTable
        Dim TagConfig_DT, TagConfig1_DT As DataTable
        Dim strLL, strHH, strLL_TagConfigId, strHH_TagConfigId As String
        Dim strTagConfigLL, strTagConfigHH As DataTable
        Dim intUnitId As Long

        ' Both tables are loaded once into memory, and all later lookups use DataTable.Select on
        ' them instead of further queries.
        Units_DT = GetSQLiteDataTable("SELECT * FROM Units Where GroupLevel=1", strConfigDBName, True, Nothing)
        TagConfig_DT = GetSQLiteDataTable("SELECT * FROM Tag_Configuration", strConfigDBName, True, Nothing)

        strQuery = "SELECT RTCCT.*,ReportSection,R.UnitId as UnitIds,RT.*,RowNo,ColumnNo FROM 
        Reports_Tables_Cells_Controls RTCC
        LEFT OUTER JOIN Reports_Tables_Cells_Controls_Tags RTCCT ON RTCC.ControlId=RTCCT.ControlId
        INNER JOIN Reports_Tables_Cells RTC ON RTC.CellId=RTCC.CellId
        INNER JOIN Reports_Tables RT ON RT.TableId=RTC.TableId
        INNER JOIN Reports R ON R.ReportId=RT.ReportId
        WHERE R.ReportId=" & intReportId
        strQuery += " AND ReportSection='DS' AND RowNo=0 AND ColumnNo > 0 ANd TableType='SUT' AND RTCC.ControlType=380 Order By ColumnNo"

        ReportStructure_DT = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

        strQuery = "SELECT RTCCT.*,ReportSection,R.UnitId as UnitIds,RT.*,RowNo,ColumnNo FROM 
        Reports_Tables_Cells_Controls RTCC
        LEFT OUTER JOIN Reports_Tables_Cells_Controls_Tags RTCCT ON RTCC.ControlId=RTCCT.ControlId
        INNER JOIN Reports_Tables_Cells RTC ON RTC.CellId=RTCC.CellId
        INNER JOIN Reports_Tables RT ON RT.TableId=RTC.TableId
        INNER JOIN Reports R ON R.ReportId=RT.ReportId
        WHERE R.ReportId=" & intReportId
        strQuery += " AND ReportSection='DS' AND RowNo=1 ANd TableType='SUT' AND RTCC.ControlType=342"
        strQuery += "  Order By ColumnNo"

        ReportStructureUnit_DT = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

        ' Unit ids come from the first row-1 control's report UnitId list, so the query must
        ' return at least one row. "All" expands the list to every level-1 unit.
        Dim strSelectedUnits() As String = ReportStructureUnit_DT.Rows(0)("UnitIds").ToString.Split(",")

        If strSelectedUnits(0) = "All" Then
            ReDim strSelectedUnits(Units_DT.Rows.Count - 1)
            For intUnit As Integer = 0 To Units_DT.Rows.Count - 1
                strSelectedUnits(intUnit) = Units_DT.Rows(intUnit)("UnitId")
            Next
        End If

        For i As Integer = 0 To strSelectedUnits.Length - 1

            ' Any failure for one unit, such as a missing tag name that makes CopyToDataTable
            ' throw on an empty result, is swallowed. The loop then moves to the next unit, so a
            ' unit can end up with only part of its rows inserted.
            Try

                Temp_DT = Units_DT.Select("Unitid=" & strSelectedUnits(i)).CopyToDataTable

                ' CopyToDataTable throws when Select matches nothing, so a unit with no controls
                ' of its own falls back to the unbound controls, those whose UnitId is null or 0.
                Try
                    RH_DT = ReportStructureUnit_DT.Select("UnitId=" & strSelectedUnits(i), "ColumnNo").CopyToDataTable
                Catch ex As Exception
                    RH_DT = ReportStructureUnit_DT.Select("UnitId Is NULL Or UnitId=0", "ColumnNo").CopyToDataTable
                End Try

                For j As Integer = 0 To RH_DT.Rows.Count - 1
                    ' Columns 1 and 2 get a value condition plus low and high limit conditions.
                    ' For a unit named AHU1, column 1 looks up "Cluster1.AHU1_RETURN_AIR_TEMP_NEW"
                    ' with limits "AHU1_RETURN_AIR_SP_TEMP_L" and "AHU1_RETURN_AIR_SP_TEMP_H";
                    ' column 2 uses the _ACTUAL_RH, _RH_SPL and _RH_SPH names.
                    If RH_DT.Rows(j)("ColumnNo") = 1 Or RH_DT.Rows(j)("ColumnNo") = 2 Then
                        strColumnName = "^ReportTag^.^{ControlId}^ ^=^ ^''^,^0^,^FieldValue^||"
                        strColumnName = strColumnName.Replace("{ControlId}", RH_DT.Rows(j)("ControlId"))
                        ' Entries are separated by "|" and their fields by "^,^". The font string
                        ' marks values below the low tag or above the high tag in bold, and strHH
                        ' marks the same cases in red.
                        strLL = "|^ReportTag^.^{ControlId}^ ^<^ ^{LLTag} (DL)~{LL_TagConfigId}^,^Microsoft Sans Serif, 9.75pt, style=Bold^,^FieldValue^" +
                            "|^ReportTag^.^{ControlId}^ ^>^ ^{HHTag} (DL)~{HH_TagConfigId}^,^Microsoft Sans Serif, 9.75pt, style=Bold^,^FieldValue^"
                        strLL = strLL.Replace("{ControlId}", RH_DT.Rows(j)("ControlId"))
                        strHH = "|^ReportTag^.^{ControlId}^ ^<^ ^{LLTag} (DL)~{LL_TagConfigId}^,^Red^,^FieldValue^|^ReportTag^.^{ControlId}^ ^>^ ^{HHTag}(DL)~{HH_TagConfigId}^,^Red^,^FieldValue^"
                        strHH = strHH.Replace("{ControlId}", RH_DT.Rows(j)("ControlId"))
                        If RH_DT.Rows(j)("ColumnNo") = 1 Then
                            strLL_TagConfigId = Temp_DT.Rows(0)("UnitName") & "_RETURN_AIR_SP_TEMP_L"
                            strHH_TagConfigId = Temp_DT.Rows(0)("UnitName") & "_RETURN_AIR_SP_TEMP_H"
                            strQuery = "Cluster1." & Temp_DT.Rows(0)("UnitName") & "_RETURN_AIR_TEMP_NEW"
                            TagConfig1_DT = TagConfig_DT.Select("TagName='" & strQuery & "'").CopyToDataTable
                            strColumnName = strColumnName.Replace("{TagConfigId}", TagConfig1_DT.Rows(0)("TagConfigId"))
                        ElseIf (RH_DT.Rows(j)("ColumnNo") & "") = 2 Then
                            strLL_TagConfigId = Temp_DT.Rows(0)("UnitName") & "_RH_SPL"
                            strHH_TagConfigId = Temp_DT.Rows(0)("UnitName") & "_RH_SPH"
                            strQuery = "Cluster1." & Temp_DT.Rows(0)("UnitName") & "_ACTUAL_RH"
                            TagConfig1_DT = TagConfig_DT.Select("TagName='" & strQuery & "'").CopyToDataTable
                            strColumnName = strColumnName.Replace("{TagConfigId}", TagConfig1_DT.Rows(0)("TagConfigId"))
                        End If
                        strTagConfigLL = TagConfig_DT.Select("TagName='" & strLL_TagConfigId & "'").CopyToDataTable
                        strTagConfigHH = TagConfig_DT.Select("TagName='" & strHH_TagConfigId & "'").CopyToDataTable
                        strLL = strLL.Replace("{LLTag}", strTagConfigLL.Rows(0)("TagName")).Replace("{LL_TagConfigId}", strTagConfigLL.Rows(0)("TagConfigId"))
                        strHH = strHH.Replace("{LLTag}", strTagConfigLL.Rows(0)("TagName")).Replace("{LL_TagConfigId}", strTagConfigLL.Rows(0)("TagConfigId"))
                        strLL = strLL.Replace("{HHTag}", strTagConfigHH.Rows(0)("TagName")).Replace("{HH_TagConfigId}", strTagConfigHH.Rows(0)("TagConfigId"))
                        strHH = strHH.Replace("{HHTag}", strTagConfigHH.Rows(0)("TagName")).Replace("{HH_TagConfigId}", strTagConfigHH.Rows(0)("TagConfigId"))

                    ElseIf RH_DT.Rows(j)("ColumnNo") = 3 Then
                        strColumnName = "^ReportTag^.^{ControlId}^ ^=^ ^0^,^OFF^,^FieldValue^|^ReportTag^.^{ControlId}^ ^=^ ^1^,^ON^,^FieldValue^|^ReportTag^.^{ControlId}^ ^=^ ^2^,^NO COMM^,^FieldValue^"
                        strColumnName = strColumnName.Replace("{ControlId}", RH_DT.Rows(j)("ControlId"))
                        strQuery = "Cluster1." & Temp_DT.Rows(0)("UnitName") & "_ONOFF_STS"
                        TagConfig1_DT = TagConfig_DT.Select("TagName='" & strQuery & "'").CopyToDataTable
                        strColumnName = strColumnName.Replace("{TagConfigId}", TagConfig1_DT.Rows(0)("TagConfigId"))

                        strLL = "||"
                        strHH = "^ReportTag^.^{ControlId}^ ^=^ ^0^,^Red^,^FieldValue^|^ReportTag^.^{ControlId}^ ^=^ ^1^,^Green^,^FieldValue^|^ReportTag^.^{ControlId}^ ^=^ ^2^,^Black^,^FieldValue^"
                        strHH = strHH.Replace("{ControlId}", RH_DT.Rows(j)("ControlId"))
                    End If
                    ' Controls already bound to a unit are skipped. Only unbound controls are
                    ' copied, once per selected unit, carrying that unit's id.
                    If Val(RH_DT.Rows(j)("UnitId") & "") <> 0 Then
                        Continue For
                    End If
                    strQuery = "INSERT INTO Reports_Tables_Cells_Controls_Tags (ControlId,ReportId,UnitId,ControlText,ControlColor,ControlFonts,
                        ControlVisibility,TagType,TagConfigId,ControlFormat,
                        ReplaceTextCondition,ReplaceFontCondition,ReplaceColorCondition,CreatedBy,ModifedBy)"
                    strQuery += "VALUES ("
                    strQuery &= RH_DT.Rows(j)("ControlId")
                    strQuery += "," & intReportId
                    strQuery += "," & strSelectedUnits(i)
                    strQuery += ",''"
                    strQuery += ",'Black'"
                    strQuery += ",'Arial, 9.75pt'"
                    strQuery += ",'1'"
                    strQuery += ",'N'"
                    strQuery &= ",'" & TagConfig1_DT.Rows(0)("TagConfigId") & "'"

                    ' ControlFormat is '0' for the status column and '1' for the value columns.
                    If RH_DT.Rows(j)("ColumnNo") = 3 Then
                        strQuery += ",'0'"
                    Else
                        strQuery += ",'1'"
                    End If

                    ' The condition strings pass through ReplaceStr1 before being concatenated
                    ' into the quoted SQL values.
                    strQuery += ",'" & ReplaceStr1(strColumnName) & "'"
                    strQuery += ",'" & ReplaceStr1(strLL) & "'"
                    strQuery += ",'" & ReplaceStr1(strHH) & "'"
                    strQuery += ",'admin','admin')"
                    InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)
                Next

                If RH_DT IsNot Nothing Then
                    RH_DT.Dispose()
                    RH_DT = Nothing
                End If

                ' If the header query has no rows for this unit, the whole header result is used.
                Try
                    RH_DT = ReportStructure_DT.Select("UnitId=" & strSelectedUnits(i), "ColumnNo").CopyToDataTable
                Catch ex As Exception
                    Try
                        RH_DT = ReportStructure_DT
                    Catch ex1 As Exception
                    End Try
                End Try
                ' Header rows are ordered by ColumnNo, so reaching column 3 ends the loop and no
                ' later header column gets a caption row.
                For j As Integer = 0 To RH_DT.Rows.Count - 1

                    If RH_DT.Rows(j)("ColumnNo") = 1 Then
                        strLL_TagConfigId = Temp_DT.Rows(0)("UnitName") & "_RETURN_AIR_SP_TEMP_L"
                        strHH_TagConfigId = Temp_DT.Rows(0)("UnitName") & "_RETURN_AIR_SP_TEMP_H"
                        strColumnName = "Temperature" + vbCrLf + "({LL_TagConfigId} - {HH_TagConfigId}  °C)"
                    ElseIf RH_DT.Rows(j)("ColumnNo") = 2 Then
                        strLL_TagConfigId = Temp_DT.Rows(0)("UnitName") & "_RH_SPL"
                        strHH_TagConfigId = Temp_DT.Rows(0)("UnitName") & "_RH_SPH"
                        strColumnName = "Relative Humidity" + vbCrLf + "({LL_TagConfigId} - {HH_TagConfigId} %)"
                    ElseIf RH_DT.Rows(j)("ColumnNo") = 3 Then
                        Exit For
                    End If

                    strTagConfigLL = TagConfig_DT.Select("TagName='" & strLL_TagConfigId & "'").CopyToDataTable
                    strTagConfigHH = TagConfig_DT.Select("TagName='" & strHH_TagConfigId & "'").CopyToDataTable
                    ' The placeholder names are replaced without their braces, so with low and
                    ' high TagConfigIds 12 and 13 the caption reads "Temperature", a line break,
                    ' then "({12} - {13}  °C)".
                    strColumnName = strColumnName.Replace("LL_TagConfigId", strTagConfigLL.Rows(0)("TagconfigId"))
                    strColumnName = strColumnName.Replace("HH_TagConfigId", strTagConfigHH.Rows(0)("TagConfigId"))

                    strQuery = "INSERT INTO Reports_Tables_Cells_Controls_Tags (ControlId,ReportId,UnitId,ControlText,ControlColor,ControlFonts,
                        ControlFormat,CreatedBy,ModifedBy)"
                    strQuery += "VALUES ("
                    strQuery &= RH_DT.Rows(j)("ControlId")
                    strQuery += "," & intReportId
                    strQuery += "," & strSelectedUnits(i)
                    strQuery += ",'" & ReplaceStr1(strColumnName) & "'"
                    strQuery += ",'Black'"
                    strQuery += ",'Arial, 9.75pt, style=Bold'"
                    strQuery += ",''"
                    strQuery += ",'admin','admin')"

                    InsertSQLLiteRecordQuery(strQuery, strConfigDBName, True)

                Next
            Catch ex As Exception

            End Try

        Next


    End Sub

    ''' <summary>
    ''' Walks the cache folder breadth-first with a queue and deletes files whose last write date is
    ''' more than 30 days before today. The folder is created when it is missing, so the walk always
    ''' has a root. Any exception ends the cleanup silently, and startup continues.
    ''' </summary>
    Private Sub DeleteCacheFiles()
        Try
            Dim path As String = strCachePath
            Dim invalidDir As String = strCachePath
            If Not System.IO.Directory.Exists(path) Then
                System.IO.Directory.CreateDirectory(path)
            End If
            Dim queue As Queue(Of String) = New Queue(Of String)
            queue.Enqueue(path)

            While queue.Count > 0
                path = queue.Dequeue()
                Dim strDate As DateTime
                For Each file As String In System.IO.Directory.GetFiles(path)
                    ' Round-tripping through the short date string drops the time of day, so the
                    ' comparison counts whole calendar days. A file written 31 days ago is
                    ' deleted, and one written exactly 30 days ago is kept.
                    strDate = System.IO.File.GetLastWriteTime(file).ToShortDateString
                    If DateAndTime.DateDiff(DateInterval.Day, strDate, DateAndTime.Now.Date()) > 30 Then
                        System.IO.File.Delete(file)
                    End If
                Next
                ' Each subfolder is queued for a later pass unless its upper-cased path equals the
                ' cache path string.
                For Each subDir As String In System.IO.Directory.GetDirectories(path)
                    If Not subDir.ToUpper().Equals(invalidDir) Then
                        queue.Enqueue(subDir)
                    End If
                Next
            End While

        Catch ex As Exception
        End Try

    End Sub

End Class
