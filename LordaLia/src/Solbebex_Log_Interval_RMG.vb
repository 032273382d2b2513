' Shows and edits per-process logging intervals for a tag's custom parameter. A caller first fills
' the public fields (parameter text, batch start and end, product code) and then calls
' CustomFunctionprameter. That call builds the grid and starts a one-shot timer, which runs the
' fetch. The fetch reads the tag's values over the batch window from a historian server and keeps
' the distinct values that the product's RMG_Process XML file marks as continuous. It pairs each
' kept value with its process text and with the interval taken from the parameter. Saving writes
' the edited intervals back into every matching row of Reports_Tag_DataTable.
Imports Microsoft.Win32
Imports AldeBex_Functions.modGeneralFunctions
Imports System.Data.SqlClient
Imports System.IO
Imports ZalnoLix
Imports ZalnoLix.modGeneralFunctions

Public Class Solbebex_Log_Interval_RMG
    ''' <summary>
    ''' Rebuilt empty by SubCustomParameterTable before each fill. Column 0 holds the process value
    ''' and column 2 the interval text, and btnUpdate reads both by position.
    ''' </summary>
    Public CustomParameterTable As DataTable
    ''' <summary>
    ''' Expected shape is "tagId@value#seconds,value#seconds@rest", optionally followed by "|" and
    ''' more text. The fetch reads it, and a successful save rewrites the matching tag rows, but not
    ''' this field.
    ''' </summary>
    Public strCustomparameter As String
    Public strBatchStartDateTime As String
    Public strBatchEndDateTime As String
    Public strProductCode As String
    Dim strProcessName() As String = {"Current Description", "DRY MIXINIG START", "DRY MIXING OVER", "WET MIXING S1 START", "WET MIXING S1 OVER", "WET MIXING S2 START", "WET MIXING S2 OVER", "WET MIXING S3 START", "WET MIXING S3 OVER", "WET MIXING S4 START", "WET MIXING S4 OVER", "DISCHARGE PORT OPEN" _
                                      , "MACHINE PAUSE", "AUTO MODE", "MANUAL MODE", "WET MIXING S5 START", "WET MIXING S5 OVER", "END POINT REACHED CYCLE OVER", "PROCESS RESET", "END POINT REACHED, DO YOU WANT TO STOP THE PROCESS?", "", "", "", "", "", "NULL"}
    Dim strfilterdCustomparameter As String
    Dim intFirstIndex As Integer
    Dim intlastindex As Integer
    Dim strFilterparameter() As String


    ''' <summary>
    ''' Takes every grid row, hidden ProcessId included, as a "value#seconds" pair. With no grid
    ''' rows nothing is written and the form stays open.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Dim sIntervaloption As String = String.Empty
        Dim strProcess As String()
        Dim blnUpdate As Boolean = True

        Try
            If grdCustomParameter.Rows.Count > 0 Then
                For irow As Integer = 0 To grdCustomParameter.Rows.Count - 1
                    ' One empty or non-positive interval cancels the whole save. Text that CInt
                    ' cannot parse throws, and the outer Catch ends the save with a message.
                    If IsDBNull(grdCustomParameter.Rows(irow).Cells(2).Value) OrElse CInt(grdCustomParameter.Rows(irow).Cells(2).Value) <= 0 Then
                        MsgBox("Interval Should Be Greater Than 0.", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    If Not sIntervaloption = String.Empty Then
                        sIntervaloption += ","
                    End If
                    sIntervaloption = sIntervaloption & grdCustomParameter.Rows(irow).Cells(0).Value & "#" & grdCustomParameter.Rows(irow).Cells(2).Value
                Next
                strProcess = strCustomparameter.Split("@")
                ' Only the middle "@" segment is replaced. Example: "101@3#10@Z" with grid rows
                ' 3/30 and 5/60 becomes "101@3#30,5#60@Z". Fewer than two "@" throws, and the
                ' outer Catch drops the save with a message.
                sIntervaloption = strProcess(0) + "@" + sIntervaloption + "@" + strProcess(2)

                Dim irowcount As Integer
                ' Matches on both the function name and the unchanged parameter text. Tags whose
                ' parameter was already different are left alone.
                For irowcount = 0 To Reports_Tag_DataTable.Rows.Count - 1
                    Try
                        If Reports_Tag_DataTable.Rows(irowcount).Item("CustomFunction") = "Quadano_Process_RMG" AndAlso Reports_Tag_DataTable.Rows(irowcount).Item("CustomFunction_Parameter").ToString() = strCustomparameter Then
                            ' The parameter belongs to the table, so every tag row of the table
                            ' that carried the edited parameter gets it; other tables keep theirs.
                            Reports_Tag_DataTable.Rows(irowcount).Item("CustomFunction_Parameter") = sIntervaloption
                        End If
                    Catch ex As Exception
                        ' A row that cannot be read or compared, such as a null CustomFunction,
                        ' marks the save as failed. Rows changed before it keep the new text, and
                        ' the form stays open without the success message.
                        blnUpdate = False
                    End Try
                Next
                If blnUpdate Then
                    MsgBox("Process Time Interval Updated Successfully", MsgBoxStyle.Information)
                    ' Hiding rather than closing keeps the instance and its public fields for the
                    ' next showing.
                    grdCustomParameter.DataSource = Nothing
                    Me.Visible = False
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub btnGetProcess_Click(sender As Object, e As EventArgs) Handles btnGetProcess.Click
        Dim strItemID As String = String.Empty
        Dim Ex As Exception = Nothing
        Dim icnt As Integer
        Dim iOPCserver As Integer
        Dim strQualityCheck As String
        Dim bgwOPCDATA_Blending As System.ComponentModel.BackgroundWorker
        Dim dtTagValueTable As DataTable
        Dim dtTagTable As DataTable
        Dim drTagconfig As DataRow
        Dim strCustomParameterArray() As String = Nothing
        Dim strCustomParameterArray1() As String
        Dim icntprocessCustomvalue As Integer = 0
        Dim strProcessTextArray() As String = Nothing
        Dim strProcessValueArray() As String = Nothing
        Dim strProcessValue As String = String.Empty
        Dim strProcessText As String = String.Empty
        Dim strMasterBatchGradeDescription As String = String.Empty
        Dim strParameterText As String = ""
        Dim strXmlFile As String = Application.StartupPath & "\ATS_LogInterval\"
        Dim indexofprocess As Integer
        Dim argds As New DataSet
        Dim argTable As DataTable = Nothing
        ' Only the text before the first "|" is checked. It needs at least two "@", so
        ' "101@3#10@Z" passes and "101@3#10" is rejected.
        If strCustomparameter = String.Empty OrElse strCustomparameter.Split("|")(0).Split("@").Length < 3 Then
            MsgBox("PLEASE CHECK CUSTOM PARAMETER ENTERED PROPERLY OR NOT!", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The parameter must contain "@". The check above stops here before Substring runs.
        strItemID = strCustomparameter.Substring(0, strCustomparameter.IndexOf("@"))
        ' Index 0 is the tag id and index 1 the "value#seconds" list.
        strCustomParameterArray = strCustomparameter.Split("|")(0).Split("@")
        strCustomParameterArray(2) = "," + strCustomParameterArray(2) + ",2,4,6,8,10,11,13,14,16,18,"
        ' Each entry is "value#seconds". For example, "3#10,5#20" gives "3#10" and "5#20".
        strCustomParameterArray1 = strCustomParameterArray(1).Split(",")
        pnlWait.Visible = True
        pnlWait.BringToFront()
        Delay(2.0)
        Dim clsProficyHisID As New ZalnoLix.clsPROFICY_HISTORIAN_API

        Try
            grdCustomParameter.DataSource = Nothing
            If strItemID <> String.Empty Then

                dtTagTable = New DataTable
                dtTagTable.Columns.Add("TagConfigId", GetType(Int64))
                dtTagTable.Columns.Add("TagPath", GetType(String))
                ' The filter compares TagconfigId as text. No match leaves the grid empty, and the
                ' panel is hidden further down.
                drTagconfig = Reports_Tag_DataTable.Select("TagconfigId='" & strItemID & "'").FirstOrDefault
                If Not drTagconfig Is Nothing Then
                    dtTagTable.Rows.Add(drTagconfig("TagConfigId").ToString(), drTagconfig("TagPath").ToString())
                    ' Server name and credentials come from the first tag row, not from the
                    ' matched tag row. The connection result is logged either way, with the server
                    ' name encrypted.
                    iOPCserver = clsProficyHisID.ConnectPROFICY_HISTORIANServer(Reports_Tag_DataTable.Rows(0)("SourceServer").ToString(), Reports_Tag_DataTable.Rows(0)("SourceUserName").ToString(),
                                                                      Reports_Tag_DataTable.Rows(0)("SourcePassword").ToString(), False, Ex)

                    If Not Ex Is Nothing Then
                        Call WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN",
                                                  "Connecting To Server", clsCryptography.Encrypt(Reports_Tag_DataTable.Rows(0)("SourceServer").ToString()),
                                                  String.Empty, String.Empty, Ex.Message)
                        Ex = Nothing
                    Else
                        Call WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN",
                                                  "Connecting To Server", clsCryptography.Encrypt(Reports_Tag_DataTable.Rows(0)("SourceServer").ToString()),
                                                  String.Empty, String.Empty, String.Empty)

                    End If

                    ' A handle of zero or less means no connection, so the fetch stops with the
                    ' grid already cleared.
                    If iOPCserver <= 0 Then
                        pnlWait.Visible = False
                        Exit Sub
                    End If

                    ' An empty or missing authentication value, or "R", selects quality check "R".
                    ' Any other value selects "S".
                    If Reports_Tag_DataTable.Rows(0).Item("SourceAuthentication") & "" = String.Empty Or
                    Reports_Tag_DataTable.Rows(0).Item("SourceAuthentication").ToString() = "R" Then
                        strQualityCheck = "R"
                    Else
                        strQualityCheck = "S"
                    End If

                    ' The read uses the current intLogInterval. The loop below reassigns that
                    ' variable, so after a fetch it holds the interval of the last matched value.
                    dtTagValueTable = clsProficyHisID.ReadTagValue(dtTagTable, TranslateDateTime(strBatchStartDateTime), TranslateDateTime(strBatchEndDateTime), intLogInterval, iOPCserver, strQualityCheck, bgwOPCDATA_Blending, False, Ex)

                    If Not dtTagValueTable Is Nothing AndAlso dtTagValueTable.Rows.Count > 0 Then

                        ' Keeps one row per distinct value in first-seen order. Historian values
                        ' 3, 3, 5, 3 become 3 and 5.
                        dtTagValueTable = dtTagValueTable.DefaultView.ToTable(True, "Value")
                        ' The table is reset even when the XML folder or file turns out to be
                        ' missing. In that case an empty grid is bound.
                        SubCustomParameterTable()
                        If Directory.Exists(strXmlFile) = False Then
                            MsgBox("PROCESS XML FOLDER NOT EXIST!", MsgBoxStyle.Information)
                        Else
                            If System.IO.File.Exists(strXmlFile & "\" & "RMG_Process_" & strProductCode & ".xml") = False Then
                                MsgBox("PROCESS XML FILE NOT EXIST!", MsgBoxStyle.Information)
                            Else
                                argds.ReadXml(strXmlFile & "\" & "RMG_Process_" & strProductCode & ".xml", XmlReadMode.ReadSchema)
                                If Not argds Is Nothing AndAlso argds.Tables.Count > 0 Then
                                    ' When no row is marked continuous, CopyToDataTable throws,
                                    ' and the outer Catch shows the message and hides the panel.
                                    argTable = argds.Tables(0).Select("ContinuousProcess='Y' or ContinuousProcess='y'").CopyToDataTable.Copy
                                    ' The leading comma lets Contains match a value at the start
                                    ' of the list. The test below adds a trailing comma, so only
                                    ' whole values match.
                                    strProcessValue = "," & String.Join(",", argTable.AsEnumerable.Select(Function(r) r.Field(Of String)("ProcessValue")).ToArray)
                                    ' Texts are matched to values by position after splitting on
                                    ' commas, so a process text must not contain a comma.
                                    strProcessText = String.Join(",", argTable.AsEnumerable.Select(Function(r) r.Field(Of String)("ProcessText")).ToArray)
                                    For icntprocessCustomvalue = 0 To strCustomParameterArray1.Length - 1
                                        strParameterText = strParameterText & strCustomParameterArray1(icntprocessCustomvalue).Split("#")(0) & ","
                                    Next

                                    ' Collects the value ids from the parameter pairs. "3#10,5#20"
                                    ' gives "3,5".
                                    strParameterText = strParameterText.TrimEnd(",")
                                    For icnt = 0 To dtTagValueTable.Rows.Count - 1
                                        If (strProcessValue & ",").Contains("," & dtTagValueTable.Rows(icnt)("Value").ToString() & ",") Then

                                            Try
                                                ' Example: parameter pairs "3#10,5#20" and XML
                                                ' values "3,5,7" with texts "A,B,C". Value 3 gets 10
                                                ' seconds and text A. Value 7 is not in the
                                                ' parameter, so IndexOf gives -1, indexing with -1
                                                ' throws, and 60 seconds is used with text C. A
                                                ' value such as 9 that is absent from the XML is
                                                ' skipped.
                                                indexofprocess = Array.IndexOf(strParameterText.Split(","), dtTagValueTable.Rows(icnt)("Value").ToString())
                                                intLogInterval = CInt(strCustomParameterArray1(indexofprocess).Split("#")(1))
                                            Catch
                                                intLogInterval = 60
                                            End Try
                                            Try
                                                indexofprocess = Array.IndexOf(strProcessValue.TrimStart(",").Split(","), dtTagValueTable.Rows(icnt)("Value").ToString())
                                            Catch
                                                indexofprocess = 0
                                            End Try
                                            If indexofprocess >= 0 Then
                                                ' ProcessId is an Integer column, so a value that
                                                ' does not convert to an integer throws and ends the
                                                ' whole fetch through the outer Catch.
                                                CustomParameterTable.Rows.Add(dtTagValueTable.Rows(icnt)("Value"), strProcessText.Split(",")(indexofprocess).ToString(), Convert.ToInt64(intLogInterval))
                                            Else
                                                CustomParameterTable.Rows.Add(dtTagValueTable.Rows(icnt)("Value"), dtTagValueTable.Rows(icnt)("Value").ToString(), Convert.ToInt64(intLogInterval))
                                            End If

                                        End If
                                    Next
                                End If
                            End If
                        End If
                        ' The grid columns come from IntialiseGrid with DataPropertyName set, so
                        ' binding fills only those three columns.
                        grdCustomParameter.DataSource = CustomParameterTable
                    End If
                End If
            End If

            pnlWait.Visible = False
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Critical)
            pnlWait.Visible = False
        End Try

    End Sub
    Private Sub Solbebex_Log_Interval_RMG_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Builds the grid columns from the empty table and leaves the fetch to tmrLoad, so the fetch
    ''' runs from the message loop after this call returns. Errors here are swallowed.
    ''' </summary>
    Public Sub CustomFunctionprameter()
        Dim strArray As String()
        Try


            SubCustomParameterTable()
            IntialiseGrid(CustomParameterTable)
            If CustomParameterTable.Rows.Count > 0 Then
                grdCustomParameter.DataSource = Me.CustomParameterTable
            End If
            tmrLoad.Enabled = True

        Catch ex As Exception

        End Try
    End Sub
    Private Sub SubCustomParameterTable()
        CustomParameterTable = New DataTable
        CustomParameterTable.Columns.Add("ProcessId", GetType(Integer))
        CustomParameterTable.Columns.Add("Process Name", GetType(String))
        CustomParameterTable.Columns.Add("Interval", GetType(String))
    End Sub

    ''' <summary>
    ''' Only Interval is editable. ProcessId is hidden but stays at cell index 0, where btnUpdate
    ''' reads it.
    ''' </summary>
    Private Sub IntialiseGrid(ByVal mydatatable As DataTable)
        Try
            ' Without this, binding would add another copy of each column next to the ones built
            ' here.
            grdCustomParameter.AutoGenerateColumns = False
            grdCustomParameter.AllowUserToAddRows = False
            grdCustomParameter.MultiSelect = False
            grdCustomParameter.Columns.Clear()
            Dim column As New DataGridViewColumn
            For Each col As DataColumn In mydatatable.Columns
                column = New DataGridViewTextBoxColumn
                column.ReadOnly = True
                If col.ColumnName = "Interval" Then
                    column.HeaderText = "Interval In Seconds"
                    column.ReadOnly = False
                Else
                    column.HeaderText = col.ColumnName
                End If

                column.DataPropertyName = col.ColumnName
                column.Name = col.ColumnName
                column.Width = 160
                If col.ColumnName = "ProcessId" Then
                    column.Visible = False
                End If

                grdCustomParameter.Columns.Add(column)
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Hides rather than disposes, so the same instance can be shown again. No changes are written.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        grdCustomParameter.DataSource = Nothing
        Me.Visible = False
    End Sub


    ''' <summary>
    ''' Lets through only digits and backspace (code 8), so pasted or typed signs and separators
    ''' never reach the interval cell.
    ''' </summary>
    Private Sub TextBox_keyPress(sender As Object, e As KeyPressEventArgs)
        Dim RowIndex = Me.grdCustomParameter.CurrentCell.RowIndex
        e.Handled = True
        Try
            If (Char.IsDigit(e.KeyChar)) OrElse (Asc(e.KeyChar) = 8) Then
                e.Handled = False
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub DataGridView1_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles grdCustomParameter.EditingControlShowing
        Try
            ' The grid reuses its editing TextBox, so removing the handler before adding it keeps
            ' one KeyPress subscription instead of stacking one per edit. A non-TextBox control
            ' makes DirectCast throw, and the error is swallowed.
            If grdCustomParameter.CurrentCell.ColumnIndex > 0 Then
                RemoveHandler DirectCast(e.Control, TextBox).KeyPress, AddressOf TextBox_keyPress
                AddHandler DirectCast(e.Control, TextBox).KeyPress, AddressOf TextBox_keyPress
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tmrLoad_Tick(sender As Object, e As EventArgs) Handles tmrLoad.Tick
        ' Disabling first makes the timer fire once per CustomFunctionprameter call. The fetch
        ' handler ignores its sender and event arguments, so passing Nothing for both is fine.
        tmrLoad.Enabled = False
        btnGetProcess_Click(Nothing, Nothing)
    End Sub
End Class
