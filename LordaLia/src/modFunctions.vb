' Shared helpers for the main form. The Add functions build overlay user controls centred on a
' given form, keep the newest instance of each in a module field, and leave it hidden;
' DisplayPleaseWaitControl later shows or hides the wait overlay. SaveFile and GetPDFFileName
' build a PDF path from the first row of a report table. The folders run title, unit, sub-unit,
' product and shift, plus year and month once the database version reaches 1.1.12.1. The file name
' joins report name, unit parts, product, shift, batch and from/to stamps. SaveFile creates each
' folder as it goes, GetPDFFileName only composes the path, and both return an empty string if
' anything throws.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports ZalnoLix.modGeneralFunctions
Imports ZalnoLix
Imports ZalnoLix.modReports
Imports AldeBex_Functions
Module modFunctions
    '''''''''User Control Instances in Main Form''''''''''''''''''
    Friend frmWait As ucWait
    Friend frmESignature As ucESignature
    Friend frmESignature_Log As ucESignature_Log
    Friend frmQuadano_Log As Solbebex_Log_Interval_RMG
    Friend frmTagSelection As ZalnoLix.ucTagSelection
    Public strLoginName As String
    '''''''''''''''end of user control'''''''''''''''''''''''

    ' The tool to open comes from the exe's .config (appSettings ApplicationType); 3 when the key is absent.
    Public intApplicationType As Integer = Val(If(System.Configuration.ConfigurationManager.AppSettings("ApplicationType"), "3"))
    Public Function AddPleaseWaitControl(ByVal frmActive As Form) As UserControl
        'creates dynamic control
        frmWait = New ucWait
        frmActive.Controls.Add(frmWait)
        ' Width - Width/2 - control/2 reduces to Width/2 - control/2, e.g. an 800-wide form and a
        ' 200-wide control give X = 300. Outer form size is used, so the title bar and borders
        ' shift the result slightly from the client centre.
        frmWait.Location = New Point(frmActive.Width - frmActive.Width / 2 - frmWait.Width / 2, frmActive.Height - frmActive.Height / 2 - frmWait.Height / 2)
        frmWait.Visible = False
        Return frmWait
    End Function

    Public Sub DisplayPleaseWaitControl(ByVal ucWait As UserControl, ByVal blnDisplayStatus As Boolean)
        'displays Please wait control or hides it
        ucWait.Visible = blnDisplayStatus
        ' BringToFront runs even when hiding, so the next time the overlay is shown it sits above
        ' any controls added after it.
        ucWait.BringToFront()
    End Sub
    Public Function AddESignatureControl(ByVal frmActive As Form) As ucESignature
        'creates dynamic control
        frmESignature = New ucESignature
        frmActive.Controls.Add(frmESignature)
        frmESignature.Location = New Point(frmActive.Width - frmActive.Width / 2 - frmESignature.Width / 2, frmActive.Height - frmActive.Height / 2 - frmESignature.Height / 2)
        frmESignature.Visible = False
        Return frmESignature
    End Function

    Public Function AddESignatureLogControl(ByVal frmActive As Form) As ucESignature_Log
        'creates dynamic control
        frmESignature_Log = New ucESignature_Log
        frmActive.Controls.Add(frmESignature_Log)
        frmESignature_Log.Location = New Point(frmActive.Width - frmActive.Width / 2 - frmESignature_Log.Width / 2, frmActive.Height - frmActive.Height / 2 - frmESignature_Log.Height / 2)
        frmESignature_Log.Visible = False
        Return frmESignature_Log
    End Function

    Public Function AddQuadano_LogCOntrol(ByVal frmActive As Form) As Solbebex_Log_Interval_RMG
        frmQuadano_Log = New Solbebex_Log_Interval_RMG
        frmActive.Controls.Add(frmQuadano_Log)
        frmQuadano_Log.Location = New Point(frmActive.Width - frmActive.Width / 2 - frmQuadano_Log.Width / 2, frmActive.Height - frmActive.Height / 2 - frmQuadano_Log.Height / 2)
        frmQuadano_Log.Visible = False
        Return frmQuadano_Log
    End Function

    Public Function AddTag_SelectionControl(ByVal frmActive As Form) As ZalnoLix.ucTagSelection
        frmTagSelection = New ZalnoLix.ucTagSelection
        frmActive.Controls.Add(frmTagSelection)
        ' Unlike the other overlays, this one is offset from centre. X is about 0.545·W minus half
        ' the control width and Y about 0.474·H minus half the control height, e.g. W=1000 with a
        ' 400-wide control gives X≈346.
        frmTagSelection.Location = New Point(frmActive.Width - frmActive.Width / 2.2 - frmTagSelection.Width / 2, frmActive.Height - frmActive.Height / 1.9 - frmTagSelection.Height / 2)
        frmTagSelection.Visible = False
        Return frmTagSelection
    End Function
    ' this code used for condensed report
    Public Function GetRowColIndex(ByVal tlp As TableLayoutPanel) As Point?
        ' Finds the cell under the mouse by walking row heights and column widths, accumulating
        ' offsets to build each cell's rectangle. The first rectangle containing the point wins.
        ' The returned Point holds the row in X and the column in Y. With rows 30,40 and columns
        ' 100,50, the client point (120,45) gives (1,1). Nothing comes back when the pointer is
        ' outside every cell.
        Dim result As Point? = Nothing
        Dim x As Point = tlp.PointToClient(Control.MousePosition)
        ' Define variables
        Dim totalHeight As Integer = 0
        Dim totalWidth As Integer
        Dim rowIndex As Integer = 0
        Dim colIndex As Integer
        For Each height As Integer In tlp.GetRowHeights
            totalWidth = 0
            colIndex = 0
            For Each width As Integer In tlp.GetColumnWidths
                Dim r As New Rectangle(totalWidth, totalHeight, width, height)
                ' Test whether the position is in the rectangle
                If r.Contains(New Point(x.X, x.Y)) Then
                    ' Diagnostic output only; it does not affect the result.
                    Trace.WriteLine(String.Format("row {0}, column {1} was clicked", rowIndex, colIndex))
                    result = New Point(rowIndex, colIndex)
                    Return result
                End If
                totalWidth += width
                colIndex += 1
            Next
            totalHeight += height
            rowIndex += 1
        Next
        Return result
    End Function
    ''' <summary>
    ''' Returns the full PDF path as an untyped result, or "" if any step throws, including an empty
    ''' ReportFormDataTable or Reports_DT.
    ''' </summary>
    Public Function SaveFile(strFilePath As String)
        Try
            Dim strFileName As String
            Dim strSaveFilePath As String = String.Empty
            ' The file name starts from ReportAlias in Reports_DT, while the top folder comes from
            ' ReportTypeTitle in ReportFormDataTable.
            strFileName = RemoveIllegalFileNameChars(Reports_DT.Rows(0)("ReportAlias"), "").ToString.Replace(" ", "_")

            strSaveFilePath = strFilePath & "\" & RemoveIllegalFileNameChars(ReportFormDataTable.Rows(0)("ReportTypeTitle").ToString.Replace(" ", "_"), "")
            If Not Directory.Exists(strSaveFilePath) Then Directory.CreateDirectory(strSaveFilePath)
            If ReportFormDataTable.Rows(0)("Sub_Unit_Name") <> String.Empty Then
                strFileName &= "_" & RemoveIllegalFileNameChars(ReportFormDataTable.Rows(0)("Sub_Unit_Name"), "").ToString.Replace(" ", "_")
                strSaveFilePath &= "\" & RemoveIllegalFileNameChars(ReportFormDataTable.Rows(0)("Unit_Name"), "").ToString.Replace(" ", "_")
                If Not Directory.Exists(strSaveFilePath) Then Directory.CreateDirectory(strSaveFilePath)
                strSaveFilePath &= "\" & RemoveIllegalFileNameChars(ReportFormDataTable.Rows(0)("Sub_Unit_Name"), "").ToString.Replace(" ", "_")
                If Not Directory.Exists(strSaveFilePath) Then Directory.CreateDirectory(strSaveFilePath)
            ElseIf ReportFormDataTable.Rows(0)("Unit_Name") <> String.Empty Then
                strFileName &= "_" & RemoveIllegalFileNameChars(ReportFormDataTable.Rows(0)("Unit_Name"), "").ToString.Replace(" ", "_")
                strSaveFilePath &= "\" & RemoveIllegalFileNameChars(ReportFormDataTable.Rows(0)("Unit_Name"), "").ToString.Replace(" ", "_")
                If Not Directory.Exists(strSaveFilePath) Then Directory.CreateDirectory(strSaveFilePath)
            End If
            If ReportFormDataTable.Rows(0)("ProductName") <> String.Empty Then
                strFileName &= "_" & RemoveIllegalFileNameChars(ReportFormDataTable.Rows(0)("ProductName"), "").ToString.Replace(" ", "_")
                strSaveFilePath &= "\" & RemoveIllegalFileNameChars(ReportFormDataTable.Rows(0)("ProductName"), "").ToString.Replace(" ", "_")
                If Not Directory.Exists(strSaveFilePath) Then Directory.CreateDirectory(strSaveFilePath)
            End If
            If ReportFormDataTable.Rows(0)("ShiftName") <> String.Empty Then
                strFileName &= "_" & RemoveIllegalFileNameChars(ReportFormDataTable.Rows(0)("ShiftName"), "").ToString.Replace(" ", "_")
                strSaveFilePath &= "\" & RemoveIllegalFileNameChars(ReportFormDataTable.Rows(0)("ShiftName"), "").ToString.Replace(" ", "_")
                If Not Directory.Exists(strSaveFilePath) Then Directory.CreateDirectory(strSaveFilePath)
            End If

            ' Concatenating "" turns the field into a string before comparing it. The batch number
            ' appears only in the file name, never as a folder.
            If ReportFormDataTable.Rows(0)("BatchNo") & "" <> String.Empty Then
                strFileName &= "_" & RemoveIllegalFileNameChars(ReportFormDataTable.Rows(0)("BatchNo"), "").ToString.Replace(" ", "_")
            End If
            Dim FromDateTime As DateTime
            Try
                ' The start time prefers the batch start, then the shift start, then FromDateTime.
                ' Any failure, such as a missing column or a bad value, falls back to the current
                ' time.
                If ReportFormDataTable.Rows(0)("BatchStartTime") <> String.Empty Then
                    FromDateTime = TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime"))
                ElseIf ReportFormDataTable.Rows(0)("ShiftStartTime") <> String.Empty Then
                    FromDateTime = TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime"))
                Else
                    FromDateTime = (TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")))
                End If
            Catch ex As Exception
                FromDateTime = TranslateDateTime(Now)
            End Try

            ' The stamp order is day, month, year, then hour and minute, with each part passed
            ' through MakeString using widths 2, 2, 4, 2, 2.
            strFileName = strFileName & "_" & MakeString(FromDateTime.Day.ToString, 2) & MakeString(FromDateTime.Month.ToString, 2) & MakeString(FromDateTime.Year.ToString, 4) & "_" & MakeString(FromDateTime.Hour.ToString, 2) & MakeString(FromDateTime.Minute.ToString, 2)
            ' Year and month folders go after the shift folder and take the start time. MonthName
            ' gives the full month name for the current culture. GetApplicaitonVersion throwing
            ' here sends SaveFile to its outer Catch and returns "".
            If GetApplicaitonVersion() >= New Version("1.1.12.1") Then
                strSaveFilePath &= "\" & FromDateTime.Year
                If Not Directory.Exists(strSaveFilePath) Then Directory.CreateDirectory(strSaveFilePath)
                strSaveFilePath &= "\" & MonthName(FromDateTime.Month)
                If Not Directory.Exists(strSaveFilePath) Then Directory.CreateDirectory(strSaveFilePath)
            End If

            Dim ToDateTime As DateTime
            Try
                ' The end time follows the same batch, shift, ToDateTime priority and the same
                ' current-time fallback as the start time.
                If ReportFormDataTable.Rows(0)("BatchEndTime") <> String.Empty Then
                    ToDateTime = TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime"))
                ElseIf ReportFormDataTable.Rows(0)("ShiftEndTime") <> String.Empty Then
                    ToDateTime = TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime"))
                Else
                    ToDateTime = (TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")))
                End If
            Catch ex As Exception
                ToDateTime = TranslateDateTime(Now)
            End Try

            strFileName = strFileName & "_" & MakeString(ToDateTime.Day.ToString, 2) & MakeString(ToDateTime.Month.ToString, 2) & MakeString(ToDateTime.Year.ToString, 4) & "_" & MakeString(ToDateTime.Hour.ToString, 2) & MakeString(ToDateTime.Minute.ToString, 2)
            strFileName &= ".pdf"
            ' Joins the folder chain and the name, e.g.
            ' ...\Title\Line_1\Product\Shift\<year>\<month>\Alias_Line_1_Product_Shift_Batch_<from>_<to>.pdf.
            SaveFile = strSaveFilePath & "\" & strFileName
        Catch ex As Exception
            SaveFile = ""
        End Try
    End Function
    ''' <summary>
    ''' Same naming scheme as SaveFile, but the report name, type title and row come from the
    ''' caller, no directories are created, and the stamps use only FromDateTime and ToDateTime. It
    ''' returns String.Empty on any exception, e.g. an empty MyDataTable.
    ''' </summary>
    Public Function GetPDFFileName(ByVal strFilePath As String, ByVal strReportName As String, ByVal strReportTypeTitle As String, ByVal MyDataTable As DataTable)
        Try
            Dim strClientFileName As String = String.Empty
            Dim strFileName As String
            strClientFileName = strFilePath & "\" & RemoveIllegalFileNameChars(strReportTypeTitle.Replace(" ", "_"), "")

            strFileName = RemoveIllegalFileNameChars(strReportName, "").ToString.Replace(" ", "_")

            If MyDataTable.Rows(0)("Sub_Unit_Name") <> String.Empty Then
                strFileName &= "_" & RemoveIllegalFileNameChars(MyDataTable.Rows(0)("Sub_Unit_Name"), "").ToString.Replace(" ", "_")
                strClientFileName &= "\" & RemoveIllegalFileNameChars(MyDataTable.Rows(0)("Unit_Name"), "").ToString.Replace(" ", "_")
                strClientFileName &= "\" & RemoveIllegalFileNameChars(MyDataTable.Rows(0)("Sub_Unit_Name"), "").ToString.Replace(" ", "_")
            ElseIf MyDataTable.Rows(0)("Unit_Name") <> String.Empty Then
                strFileName &= "_" & RemoveIllegalFileNameChars(MyDataTable.Rows(0)("Unit_Name"), "").ToString.Replace(" ", "_")
                strClientFileName &= "\" & RemoveIllegalFileNameChars(MyDataTable.Rows(0)("Unit_Name"), "").ToString.Replace(" ", "_")
            End If
            If MyDataTable.Rows(0)("ProductName") <> String.Empty Then
                strFileName &= "_" & RemoveIllegalFileNameChars(MyDataTable.Rows(0)("ProductName"), "").ToString.Replace(" ", "_")
                strClientFileName &= "\" & RemoveIllegalFileNameChars(MyDataTable.Rows(0)("ProductName"), "").ToString.Replace(" ", "_")
            End If
            If MyDataTable.Rows(0)("ShiftName") <> String.Empty Then
                strFileName &= "_" & RemoveIllegalFileNameChars(MyDataTable.Rows(0)("ShiftName"), "").ToString.Replace(" ", "_")
                strClientFileName &= "\" & RemoveIllegalFileNameChars(MyDataTable.Rows(0)("ShiftName"), "").ToString.Replace(" ", "_")
            End If

            If MyDataTable.Rows(0)("BatchNo") & "" <> String.Empty Then
                strFileName &= "_" & RemoveIllegalFileNameChars(MyDataTable.Rows(0)("BatchNo"), "").ToString.Replace(" ", "_")
            End If

            Dim FromDateTime As DateTime
            Try
                FromDateTime = (TranslateDateTime(MyDataTable.Rows(0)("FromDateTime")))
            Catch ex As Exception
                FromDateTime = TranslateDateTime(Now)
            End Try
            ' The year and month folders are appended before the file name is finished, so they
            ' land in the same place in the path as in SaveFile.
            If GetApplicaitonVersion() >= New Version("1.1.12.1") Then
                strClientFileName &= "\" & FromDateTime.Year
                strClientFileName &= "\" & MonthName(FromDateTime.Month)
            End If
            strFileName = strFileName & "_" & MakeString(FromDateTime.Day.ToString, 2) & MakeString(FromDateTime.Month.ToString, 2) & MakeString(FromDateTime.Year.ToString, 4) & "_" & MakeString(FromDateTime.Hour.ToString, 2) & MakeString(FromDateTime.Minute.ToString, 2)

            Dim ToDateTime As DateTime
            Try
                ToDateTime = (TranslateDateTime(MyDataTable.Rows(0)("ToDateTime")))
            Catch ex As Exception
                ToDateTime = TranslateDateTime(Now)
            End Try

            strFileName = strFileName & "_" & MakeString(ToDateTime.Day.ToString, 2) & MakeString(ToDateTime.Month.ToString, 2) & MakeString(ToDateTime.Year.ToString, 4) & "_" & MakeString(ToDateTime.Hour.ToString, 2) & MakeString(ToDateTime.Minute.ToString, 2)

            strFileName &= ".pdf"
            strFileName = strClientFileName & "\" & strFileName
            GetPDFFileName = strFileName
        Catch ex As Exception
            GetPDFFileName = String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Reads the version text from the first row of ApplicationSetup_DT. An empty table or text
    ''' that is not in a dotted version format throws, and callers above catch it.
    ''' </summary>
    Public Function GetApplicaitonVersion() As Version
        ' This function get the application vesion from the dbase. 
        GetApplicaitonVersion = New Version(ApplicationSetup_DT.Rows(0)("App_DBVersion").ToString)
    End Function

    ''' <summary>
    ''' Adds the shift length to the from date. A start of 22:00 and an end of 06:00 give -16h,
    ''' which becomes 8h, so 480 minutes are added. Equal start and end times count as a full 24
    ''' hours. Unparseable times are not caught here and propagate to the caller.
    ''' </summary>
    Public Function GetShiftEndDate(strFromDateTime As String, strStartTime As String, strEndTime As String) As String
        Dim startTime As TimeSpan = TimeSpan.Parse(strStartTime)
        Dim endTime As TimeSpan = TimeSpan.Parse(strEndTime)
        ' Subtract one time from the other to get a TimeSpan
        Dim diff As TimeSpan = endTime - startTime
        ' If the difference is not positive, assume it means "the next day"
        If diff.Ticks <= 0 Then diff += New TimeSpan(24, 0, 0)

        Return TranslateDateTime(DateAdd(DateInterval.Minute, diff.TotalMinutes, Convert.ToDateTime(strFromDateTime)))
    End Function
    ''' <summary>
    ''' Reads the file version of ZalnoLix.dll in the startup folder. A missing file or any other
    ''' failure in the Try falls back to 2.2.0.0.
    ''' </summary>
    Public Function GetClassFileVersion() As Version
        'created to resolve an issue - the application version is not always in sync with class file version
        Dim strAppversion As String = String.Empty
        Try
            strAppversion = System.Diagnostics.FileVersionInfo.GetVersionInfo(Application.StartupPath & "\ZalnoLix.dll").FileVersion.ToString
        Catch ex As Exception
            strAppversion = "2.2.0.0"
        End Try
        Return New Version(strAppversion)
    End Function
    ''' <summary>
    ''' Widens the drop-down so the longest item text fits, and never narrows it below the current
    ''' DropDownWidth. Any exception leaves the width unchanged.
    ''' </summary>
    Public Sub SetDropDownWidth(cmbDropDown As ComboBox)
        Try
            Dim iMaxWidth As Integer = cmbDropDown.DropDownWidth
            Dim iTmpWidth As Integer
            ' The Graphics object is disposed by Using once measuring is done.
            Using gFont As Graphics = cmbDropDown.CreateGraphics
            Dim fFont As Font = cmbDropDown.Font
            'pad the scroll width
            Dim iPad As Integer = _
            If((cmbDropDown.Items.Count > cmbDropDown.MaxDropDownItems), _
                               SystemInformation.VerticalScrollBarWidth, 0)

            For ii As Integer = 0 To cmbDropDown.Items.Count - 1
                ' MeasureString returns a fractional width; CInt rounds the sum to whole pixels.
                iTmpWidth = _
       CInt(gFont.MeasureString(cmbDropDown.Items(ii).ToString, fFont).Width _
                   + iPad)
                If iMaxWidth < iTmpWidth Then
                    iMaxWidth = iTmpWidth
                End If
            Next
            End Using

            cmbDropDown.DropDownWidth = iMaxWidth

        Catch ex As Exception

        End Try
    End Sub

End Module
