' Shared helpers for the configuration tool's forms cover SQL text, form styling, child controls,
' input resets and data loading. Each Add function creates a new user control, adds it to the
' given form, centres it from the form's current size and leaves it hidden for the caller to show.
' Most of these functions also keep the instance in a module field, so a later call replaces the
' stored reference. DisplayPleaseWaitControl relies on that field and so needs
' AddPleaseWaitControl first. Report lists come from the configuration database through
' GetSQLLiteDataSet, while GetDataTable reads from SQL Server using a connection string held in
' Aldebex_Class.
Imports System.Text.RegularExpressions
Imports System.IO
Imports Aldebex_Class

Module modFunctions

    ''' <summary>
    ''' The strQuery field is shadowed by same-named locals in GetDataTable and
    ''' PopulateReportComboBox, so those methods never read or write it.
    ''' </summary>
    Dim strAuditQuery, strQuery As String
    Public intApplicationType As Integer = enmApplicationType.Development_Tool ' 0-Development Tool,1-Run Time Tool
    ''' <summary>
    ''' Trims the text and strips every single quote, so " O'Neil " becomes "ONeil" and can no
    ''' longer close a quoted SQL literal; ReplaceStr1 keeps the quote instead.
    ''' </summary>
    Public Function ReplaceStr(ByVal str As String) As String
        ReplaceStr = Replace(Trim(str), "'", "")
    End Function
    ''' <summary>
    ''' Trims the text and doubles each single quote, so "O'Neil" becomes "O''Neil", which SQL reads
    ''' back as the original text inside a quoted literal.
    ''' </summary>
    Public Function ReplaceStr1(ByVal str As String) As String
        ReplaceStr1 = Replace(Trim(str), "'", "''")
    End Function
    ''' <summary>
    ''' Returns SQL text without running it: each unlocked module as a level-0 row, followed by
    ''' unlocked menus carrying the group's rights, with the group id pasted straight into the text.
    ''' Module rows get MenuShowRight 'True' even when the group has no shown menu there, because
    ''' the left join's missing value falls back to 1. Menu rows fall back to 0, which becomes
    ''' 'False', for any right absent from Users_Access. Rights come back as the strings
    ''' 'True'/'False', and sorting by ModuleCode then MenuLevel puts each module row ahead of its
    ''' menus.
    ''' </summary>
    Public Function ProjectAccess_ListData(Optional strGroupID As Integer = 0) As String
        ProjectAccess_ListData = "Select pm.ModuleCode As MenuCode,pm.ModuleCode,
                pm.ModuleCode as ModuleGroup,0 as MenuLevel,pm.ModuleName as MenuName,pm.ModuleSno as SrNo,0 as UserGroupId,
                0 as AccessId,
                CASE WHEN ifnull(patientlookup.MenuShowRight,1) = 1 then 'True' ELSE 'False' END AS  MenuShowRight,
                'False' as MenuAddRight,'False' as MenuEditRight,'False' as MenuDeleteRight, 'False' as MenuShowPrint  ,
                pm.ImageName as ImagePath,
                '' as MenuCommand,'' as MenuType

                FROM Project_Module pm
                Left outer join(
                SELECT PMENU.ModuleCode, case when ifnull(Count(PA.AccessId),0) > 0  then 1 else 0 END MenuShowRight
                FROM Users_Access AS PA INNER JOIN
                Project_Menu AS PMENU ON PA.MenuCode = PMENU.MenuCode INNER JOIN
                Project_Module AS PMODULE ON PMENU.ModuleCode = PMODULE.ModuleCode
                Where PA.UserGroupId= " & strGroupID & " and PA.MenuShowRight=1 
                group by PMENU.ModuleCode		
                ) patientlookup on patientlookup.ModuleCode = pm.ModuleCode 
                WHERE ModuleLock='N'

                UNION ALL

                SELECT PRM.MenuCode, PRM.ModuleCode,(CASE WHEN MenuLevel = 1 THEN PRM.MenuCode ELSE MenuGroup END) AS ModuleGroup,MenuLevel, 
                (CASE WHEN MenuLevel = 1 THEN  '          '   || Menuname When MenuLevel = 2 THEN  '          '   || Menuname 
                When MenuLevel = 3 THEN  '          '   || Menuname End) as MenuName
                ,MenuSno as SrNo,1 as UserGroupId,
                ifnull((Select PA.AccessId from Users_Access PA Where PA.MenuCode= PRM.MenuCode and UserGroupId=" & strGroupID & "),0) as AccessId,
                CASE WHEN ifnull((Select PA.MenuShowRight from Users_Access PA Where PA.MenuCode= PRM.MenuCode and UserGroupId=" & strGroupID & "),0) =1 THEN 'True' else 'False' end  
                 as MenuShowRight,


                CASE WHEN ifnull((Select PA.MenuAddRight from Users_Access PA Where PA.MenuCode= PRM.MenuCode and UserGroupId=" & strGroupID & "),0) =1 THEN 'True' else 'False' end   as MenuAddRight,
                CASE WHEN ifnull((Select PA.MenuEditRight from Users_Access PA Where PA.MenuCode= PRM.MenuCode and UserGroupId=" & strGroupID & "),0)  =1 THEN 'True' else 'False' end  as MenuEditRight,
                CASE WHEN ifnull((Select PA.MenuDeleteRight from Users_Access PA Where PA.MenuCode= PRM.MenuCode and UserGroupId=" & strGroupID & "),0)=1 THEN 'True' else 'False' end    as MenuDeleteRight,
                CASE WHEN ifnull((Select PA.MenuShowPrint from Users_Access PA Where PA.MenuCode= PRM.MenuCode and UserGroupId=" & strGroupID & "),0) =1 THEN 'True' else 'False' end  as MenuShowPrint,
                ImageName as ImagePath,MenuCommand,MenuType
                FROM Project_Menu PRM WHERE MenuLock='N'
                ORDER BY ModuleCode,MenuLevel,SrNo,ModuleGroup"

    End Function
    ''' <summary>
    ''' Paints the form with the toolbar RGB values (white at 255,255,255 by default), moves it to
    ''' position 0,0 and then recolours its labels.
    ''' </summary>
    Public Sub FormSettings(ByVal frmActiveFrom As Form)
        frmActiveFrom.BackColor = Color.FromArgb(intToolBarR, intToolBarG, intToolBarB)
        frmActiveFrom.Top = 0
        frmActiveFrom.Left = 0
        LableForeColor(frmActiveFrom)
    End Sub
    ''' <summary>
    ''' Walks the control tree depth-first, children before the parent. It recolours only labels
    ''' whose ForeColor equals Color.Black. Color equality also compares the colour's name, so a
    ''' label set to FromArgb(0, 0, 0) keeps its colour.
    ''' </summary>
    Private Sub LableForeColor(ByVal parent As Control)
        For Each ctrl As Control In parent.Controls
            LableForeColor(ctrl)
        Next
        If TypeOf parent Is Label Then
            If CType(parent, Label).ForeColor = Color.Black Then
                CType(parent, Label).ForeColor = Color.FromArgb(45, 37, 82)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Starts DataPolling.exe from the startup folder in a hidden window unless a process with that
    ''' name is already running, so a second call while it runs starts nothing. Any exception, such
    ''' as a missing file, is caught and the call returns quietly.
    ''' </summary>
    Public Sub StartPolling()
        Dim firstProcess As New Process()
        Try
            ' GetProcessesByName expects the process name without the ".exe" extension, which is
            ' why it differs from the file name below.
            If Process.GetProcessesByName("DataPolling").Length <> 0 Then
            Else
                firstProcess.StartInfo.FileName = Application.StartupPath & "\DataPolling.exe"
                firstProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                firstProcess.Start()
            End If
            ' Dispose frees only this Process object's handle; the started program keeps running.
            firstProcess.Dispose()
        Catch ex As Exception

        End Try
    End Sub
    '-ADD WAITING CONTROL

    Friend frmWait As ucWait
    ''' <summary>
    ''' Creates a fresh wait control, stores it in frmWait and centres it. For an 800x600 form and a
    ''' 200x100 control, the location works out to (800-400-100, 600-300-50) = (300, 250). The
    ''' position is fixed at this moment, so later form resizes do not re-centre it.
    ''' </summary>
    Public Function AddPleaseWaitControl(ByVal frmActive As Form) As UserControl
        frmWait = New ucWait()
        frmActive.Controls.Add(frmWait)
        frmWait.Location = New Point(CInt(frmActive.Width - frmActive.Width / 2 - frmWait.Width / 2), CInt(frmActive.Height - frmActive.Height / 2 - frmWait.Height / 2))
        frmWait.Visible = False
        Return frmWait
    End Function
    'ADD REPLACE CONDITION CONTROL
    Friend frmReplace As ucReplace
    ''' <summary>
    ''' Follows the same centring pattern as AddPleaseWaitControl; the new instance replaces
    ''' whatever frmReplace held before.
    ''' </summary>
    Public Function AddReplaceConditionControl(ByVal frmActive As Form) As ucReplace
        frmReplace = New ucReplace()
        frmActive.Controls.Add(frmReplace)
        frmReplace.Location = New Point(CInt(frmActive.Width - frmActive.Width / 2 - frmReplace.Width / 2), CInt(frmActive.Height - frmActive.Height / 2 - frmReplace.Height / 2))
        frmReplace.Visible = False
        Return frmReplace
    End Function

    ''' <summary>
    ''' Chooses what to create from the passed control's Name, not its type, and only the name
    ''' "ucTable" is matched. The result is a new hidden instance centred on the form; the passed
    ''' control itself is not added.
    ''' </summary>
    Public Function AddUserControl(ByVal frmActive As Form, ByVal ucControl As UserControl) As UserControl
        Dim ucMain As UserControl = Nothing

        If ucControl.Name = "ucTable" Then
            ucMain = New ucTable()
        End If

        ucMain.Visible = False

        frmActive.Controls.Add(ucMain)
        ucMain.Location = New Point(CInt(frmActive.Width - frmActive.Width / 2 - ucMain.Width / 2), CInt(frmActive.Height - frmActive.Height / 2 - ucMain.Height / 2))
        Return ucMain
    End Function
    Friend frmFoncts As ucFonts
    ''' <summary>
    ''' Unlike most Add functions, hides the control before adding it to the form, so it is never
    ''' briefly visible.
    ''' </summary>
    Public Function AddFontsUserControl(ByVal frmActive As Form) As ucFonts
        frmFoncts = New ucFonts()
        frmFoncts.Visible = False
        frmActive.Controls.Add(frmFoncts)
        frmFoncts.Location = New Point(CInt(frmActive.Width - frmActive.Width / 2 - frmFoncts.Width / 2), CInt(frmActive.Height - frmActive.Height / 2 - frmFoncts.Height / 2))
        Return frmFoncts
    End Function
    'ADD INCLAUUSE CONDITIONS
    Friend frmInClause As ucInClause
    ''' <summary>
    ''' Stores the new control in frmInClause, replacing any earlier instance, and returns it hidden
    ''' and centred.
    ''' </summary>
    Public Function AddInClauseConditionControl(ByVal frmActive As Form) As ucInClause

        frmInClause = New ucInClause()
        frmActive.Controls.Add(frmInClause)
        frmInClause.Location = New Point(CInt(frmActive.Width - frmActive.Width / 2 - frmInClause.Width / 2), CInt(frmActive.Height - frmActive.Height / 2 - frmInClause.Height / 2))
        frmInClause.Visible = False
        Return frmInClause
    End Function


    ''' <summary>
    ''' Shows or hides the control stored by AddPleaseWaitControl, which must therefore have run
    ''' first. BringToFront lifts it above sibling controls added after it.
    ''' </summary>
    Public Sub DisplayPleaseWaitControl(ByVal ucWait As UserControl, ByVal blnDisplayStatus As Boolean)
        frmWait.Visible = blnDisplayStatus
        frmWait.BringToFront()
    End Sub
    ''' <summary>
    ''' Each of these fields holds the latest instance from its matching Add function, so repeated
    ''' calls overwrite the reference.
    ''' </summary>
    Friend frmGraph As uc_Graph
    Friend objTagConfig As ucTagConfig
    Friend objGraph As uc_Graph
    Friend objReports As uc_Reports
    Friend objWhereClause As uc_WhereClause
    Friend objMoveRowCol As ucMoveRowCol

    Public Function AddTagConfigControl(ByVal frmActive As Form) As ucTagConfig
        objTagConfig = New ucTagConfig()
        frmActive.Controls.Add(objTagConfig)
        objTagConfig.Location = New Point(CInt(frmActive.Width - frmActive.Width / 2 - objTagConfig.Width / 2), CInt(frmActive.Height - frmActive.Height / 2 - objTagConfig.Height / 2))
        objTagConfig.Visible = False
        Return objTagConfig
    End Function

    Public Function AddGraphControl(ByVal frmActive As Form) As uc_Graph
        objGraph = New uc_Graph()
        frmActive.Controls.Add(objGraph)
        objGraph.Location = New Point(CInt(frmActive.Width - frmActive.Width / 2 - objGraph.Width / 2), CInt(frmActive.Height - frmActive.Height / 2 - objGraph.Height / 2))
        objGraph.Visible = False
        Return objGraph
    End Function

    Public Function AddReportControl(ByVal frmActive As Form) As uc_Reports
        objReports = New uc_Reports()
        frmActive.Controls.Add(objReports)
        objReports.Location = New Point(CInt(frmActive.Width - frmActive.Width / 2 - objReports.Width / 2), CInt(frmActive.Height - frmActive.Height / 2 - objReports.Height / 2))
        objReports.Visible = False
        Return objReports
    End Function
    Public Function AddWhereClauseControl(ByVal frmActive As Form) As uc_WhereClause
        objWhereClause = New uc_WhereClause()
        frmActive.Controls.Add(objWhereClause)
        objWhereClause.Location = New Point(CInt(frmActive.Width - frmActive.Width / 2 - objWhereClause.Width / 2), CInt(frmActive.Height - frmActive.Height / 2 - objWhereClause.Height / 2))
        objWhereClause.Visible = False
        Return objWhereClause
    End Function
    ''' <summary>
    ''' Keeps no module-level reference, so the returned value and frmActive.Controls are the only
    ''' ways to reach this control.
    ''' </summary>
    Public Function AddReportSectionControl(ByVal frmActive As Form) As ucReportSection
        Dim objReportSection As ucReportSection
        objReportSection = New ucReportSection()
        frmActive.Controls.Add(objReportSection)
        objReportSection.Location = New Point(CInt(frmActive.Width - frmActive.Width / 2 - objReportSection.Width / 2), CInt(frmActive.Height - frmActive.Height / 2 - objReportSection.Height / 2))
        objReportSection.Visible = False
        Return objReportSection
    End Function
    ''Add MoveRowCol UserControl
    Public Function AddMoveRowColControl(ByVal frmActive As Form) As ucMoveRowCol

        ' Stored in objMoveRowCol, replacing any earlier instance.
        objMoveRowCol = New ucMoveRowCol()
        frmActive.Controls.Add(objMoveRowCol)
        objMoveRowCol.Location = New Point(CInt(frmActive.Width - frmActive.Width / 2 - objMoveRowCol.Width / 2), CInt(frmActive.Height - frmActive.Height / 2 - objMoveRowCol.Height / 2))
        objMoveRowCol.Visible = False

        Return objMoveRowCol
    End Function

    Dim MyDataTable As DataTable = Nothing
    ''' <summary>
    ''' Recursively resets parent and every control inside it. Text boxes are emptied, combo and
    ''' list boxes deselected and check boxes cleared. Among labels, only one named
    ''' lblLastModification is blanked.
    ''' </summary>
    Public Sub ClearControls(ByVal parent As Control)
        For Each ctrl As Control In parent.Controls
            ClearControls(ctrl)
        Next
        If TypeOf parent Is Label Then
            If TryCast(parent, Label).Name = "lblLastModification" Then
                TryCast(parent, Label).Text = String.Empty
            End If
        End If

        If TypeOf parent Is TextBox Then
            TryCast(parent, TextBox).Text = String.Empty
        End If

        If TypeOf parent Is ComboBox Then
            TryCast(parent, ComboBox).SelectedIndex = -1
        End If

        If TypeOf parent Is CheckBox Then
            TryCast(parent, CheckBox).Checked = False
        End If

        ' CheckedListBox derives from ListBox, so a checked list box is deselected here and then
        ' also has every item unchecked below.
        If TypeOf parent Is ListBox Then
            TryCast(parent, ListBox).SelectedIndex = -1
        End If

        If TypeOf parent Is CheckedListBox Then
            For i = 0 To TryCast(parent, CheckedListBox).Items.Count - 1
                TryCast(parent, CheckedListBox).SetItemChecked(i, False)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Waits about dblSecs seconds by polling the clock and calling Application.DoEvents. The form
    ''' therefore keeps handling clicks and other events, which may run other code during the wait.
    ''' A zero or negative value returns almost at once.
    ''' </summary>
    Sub Delay(ByVal dblSecs As Double)
        Dim dtTmr As Date = Now
        dtTmr.AddSeconds(0.000011574074074074073)
        dtTmr = Now
        dtTmr = dtTmr.AddSeconds(0.000011574074074074073)
        ' The end time is computed once, so with dblSecs 2 starting at 10:00:00 the loop exits
        ' just after 10:00:02.
        Dim dtFT As Date = dtTmr.AddSeconds(dblSecs)
        Do While (Now <= dtFT)
            Application.DoEvents()
        Loop
    End Sub

    Public Function GetSQLTagPathDataTable(ByVal strSourceId As String, ByVal strReportType As String) As DataTable
        Dim rDataTable As DataTable = Nothing
        Try

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "TAG PATH CONFIGURATION")
        End Try
        Return rDataTable
    End Function

    ''' <summary>
    ''' Runs the query against SQL Server using the connection string from
    ''' Aldebex_Class.modDeclaration. It returns the first result table, or Nothing when opening or
    ''' filling fails, since the exception is caught.
    ''' </summary>
    Public Function GetDataTable(ByVal strQuery As String) As DataTable
        Dim rDataTable As DataTable = Nothing
        Dim cnSource As SqlClient.SqlConnection = Nothing
        Dim daSourceSQLLite As SqlClient.SqlDataAdapter
        Dim dsTempDataSet As DataSet
        Try
            cnSource = New SqlClient.SqlConnection(Aldebex_Class.modDeclaration.strSQlConnectionString)
            cnSource.Open()
            daSourceSQLLite = New SqlClient.SqlDataAdapter(strQuery, cnSource)
            daSourceSQLLite.SelectCommand.CommandType = CommandType.Text
            ' A CommandTimeout of 0 lets the query run with no time limit.
            daSourceSQLLite.SelectCommand.CommandTimeout = 0
            dsTempDataSet = New DataSet()
            daSourceSQLLite.Fill(dsTempDataSet)
            ' Only Tables(0) is kept, so extra result sets from a multi-statement query are
            ' dropped; the table stays usable after its DataSet is disposed.
            rDataTable = dsTempDataSet.Tables(0)
            dsTempDataSet.Dispose()
            daSourceSQLLite.Dispose()
        Catch ex As Exception

        Finally
            ' Runs whether or not the fill succeeded, so an opened connection is closed on both
            ' paths.
            If cnSource.State = ConnectionState.Open Then
                cnSource.Close()
            End If
        End Try
        Return rDataTable
    End Function

    ''' <summary>
    ''' Binds the combo to ReportId/ReportName from the REPORTS table, optionally limited to one or
    ''' more report types.
    ''' </summary>
    Public Sub PopulateReportComboBox(cmbObj As ComboBox, strReportType As String)
        Dim strQuery As String = Nothing
        Dim intWhere As Integer = 0
        Dim dsRecord As DataSet = Nothing
        Dim drNewRow1 As DataRow
        Try
            strQuery = "SELECT ReportId ,ReportName FROM REPORTS"

            If strReportType <> String.Empty Then
                ' The text is placed inside a single pair of quotes, so passing "A','B" produces
                ' IN ('A','B').
                strQuery = strQuery & "  Where ReportType in ('" & strReportType & "')"
            End If

            ' Queries the configuration database named in modDeclaration.
            dsRecord = GetSQLLiteDataSet(strQuery, strConfigDBName)

            ' When nothing matches, the combo is left as it was, without the placeholder row.
            If dsRecord Is Nothing OrElse dsRecord.Tables(0).Rows.Count = 0 Then Exit Sub
            ' Prepends a placeholder row with ReportId 0 and selects it, so callers can treat
            ' SelectedValue 0 as "no report chosen".
            drNewRow1 = dsRecord.Tables(0).NewRow()
            drNewRow1(0) = 0
            drNewRow1(1) = "Select Report"
            dsRecord.Tables(0).Rows.InsertAt(drNewRow1, 0)

            ' ValueMember and DisplayMember are set before DataSource so the binding uses them as
            ' soon as it is attached.
            cmbObj.ValueMember = "ReportId"
            cmbObj.DisplayMember = "ReportName"
            cmbObj.DataSource = dsRecord.Tables(0)
            cmbObj.SelectedIndex = 0
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the combo with KnownColor names. OwnerDrawFixed makes the combo raise DrawItem for
    ''' each 20-pixel item instead of drawing the text itself.
    ''' </summary>
    Public Sub PopulateColor(objComboBox As ComboBox)
        Dim strColorsName As New List(Of String)
        objComboBox.DrawMode = DrawMode.OwnerDrawFixed
        objComboBox.ItemHeight = 20
        Dim colorNames = [Enum].GetNames(GetType(KnownColor))
        objComboBox.Items.Clear()

        For Each colorName In colorNames
            Dim colorValue = DirectCast([Enum].Parse(GetType(KnownColor), colorName), KnownColor)
            ' Only names whose enum value is above 27 are added, in enum value order.
            If colorValue > 27 Then
                objComboBox.Items.Add(colorName)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the first line of a licence file in the startup folder, decrypts it with
    ''' clsCryptography and shows a reminder based on the days elapsed since the stored date. If the
    ''' file is absent, nothing happens.
    ''' </summary>
    Public Sub CheckTempLicense()
        Dim LicenseFilePath As String = Application.StartupPath & "\PeltetraLT.dll"
        If File.Exists(LicenseFilePath) Then
            Dim dtStartDate As Date
            Dim strLine As String
            Dim diffCount As Integer
            Dim sr As StreamReader = New StreamReader(LicenseFilePath)
            strLine = sr.ReadLine
            sr.Close()
            ' Contains returns a Boolean, ToString turns it into "True" or "False", and Visual
            ' Basic converts that string back to Boolean for the If. This branch's messages
            ' concern the extended licence.
            If clsCryptography.Decrypt(strLine).Contains("E").ToString Then
                Dim strLcdates As String() = clsCryptography.Decrypt(strLine).ToString.Split("|")
                ' Takes the text before the first "|", removes every "E" and converts the rest to
                ' Date using the current culture's format.
                dtStartDate = strLcdates(0).ToString.Replace("E", "")
                ' DateDiff with DateInterval.Day counts calendar-day boundaries, so a start date
                ' two days ago gives 2 and a future date gives a negative value.
                diffCount = DateDiff(DateInterval.Day, dtStartDate, Now.Date)
                ' Counts up to 2, negatives included, show a message quoting diffCount, and counts
                ' 3 to 5 show the expiry message. From 6 onward nothing is shown.
                If diffCount <= 2 Then
                    MsgBox("YOUR TEMPORARY EXTENDED LICENSE IS ONLY AVALILABLE FOR " & diffCount.ToString & " DAYS.")
                ElseIf diffCount > 2 And diffCount < 6 Then
                    MsgBox("YOUR TEMPORARY EXTENDED LICENSE IS EXPIRED.")
                End If
                Exit Sub
            ElseIf Not CBool(clsCryptography.Decrypt(strLine).Contains("E").ToString) Then
                ' The entire decrypted text is read as the start date.
                dtStartDate = CDate(clsCryptography.Decrypt(strLine))
                diffCount = DateDiff(DateInterval.Day, dtStartDate, Now.Date)
                ' Counts 6 to 10 offer the extension, and counts up to 5 show 5 - diffCount days
                ' left, so day 3 shows 2. Counts of 11 or more show nothing.
                If diffCount > 5 And diffCount < 11 Then
                    MsgBox("YOUR TEMPORARY LICENSE OF 5 DAYS GOT EXPIRED,YOU CAN NOW EXTEND YOUR TEMPORARY LICENSE UPTO 2 MORE DAYS,BY CLICKING ON 'EXTND LICENSE' BUTTON IN 'REPORT MODULE SETUP'.")
                    Exit Sub
                ElseIf diffCount <= 5 Then
                    MsgBox("YOUR TEMPORATY LICENSE IS NOW AVAILABLE FOR " & (5 - diffCount).ToString & " DAYS.AFTER EXPIRING YOU CAN EXTEND IT FOR 2 MORE DAYS.")
                    Exit Sub
                End If
            End If
        End If
    End Sub
End Module
