' A user control that lists the e-signature log entries for one report and lets the user open the
' matching PDF or pick an entry for further signing. The caller fills the public fields, and then
' Timer1_Tick does the load: it builds the grid columns in InitializeGrid, queries E_Signature_Log
' and binds the result in MyDataTable to grdLog. Clicks store the chosen row in intRowIndex.
' cmdReport_Click uses that row to find the log entry, build its PDF path and show File_Viewer. A
' double-click copies the entry into the shared Reports_ESignature_Log table, calls
' Report_Builder.GetESignatureDetails and hides the control.
Imports ZalnoLix.modDeclaration
Imports AldeBex_Functions.modGeneralFunctions
Imports ZalnoLix.modProjectFuntion
Imports ZalnoLix.modSQL
Imports ZalnoLix.modSQLite

''' <summary>
''' The public fields are read in Timer1_Tick and InitializeGrid, so the caller must set them before
''' the timer fires.
''' </summary>
Public Class ucESignature_Log
    ''' <summary>
    ''' Every log query filters on this id.
    ''' </summary>
    Public lngReportId As Long
    Public strReportType As String
    Public UnitId As Integer
    Public Sub_UnitId As Integer
    Public ProductId As Integer
    Public ShiftId As Integer
    Public strTodate As String
    Public strFromDate As String
    Public strReportName As String
    Public strTitle As String
    ''' <summary>
    ''' DisplayBatch and DisplayLot only decide whether InitializeGrid adds the BatchNo and LotNo
    ''' columns.
    ''' </summary>
    Public DisplayBatch As Boolean = False
    Public DisplayLot As Boolean = False
    ''' <summary>
    ''' Row chosen in grdLog. Both click handlers write it, Timer1_Tick resets it to 0, and
    ''' cmdReport_Click reads it.
    ''' </summary>
    Private intRowIndex As Integer
    Private objFileViewer As File_Viewer
    Private strFileFolderPath As String
    ''' <summary>
    ''' The report's signature level. When the signed-in user's level is higher than this,
    ''' Timer1_Tick leaves the grid empty.
    ''' </summary>
    Public intESignatureLevel As Integer
    Private strQuery As String
    ''' <summary>
    ''' The query result. It is bound to the grid and also searched by ESignatureLogId when a row is
    ''' used, so both lookups depend on this table staying loaded.
    ''' </summary>
    Private MyDataTable As System.Data.DataTable

    Private Sub cmdReport_Click(sender As Object, e As EventArgs) Handles cmdReport.Click
        Dim strPDFFileName As String
        ' intRowIndex is set back to 0 on each load, so the first row, which the grid selects, is
        ' used if nothing was clicked. Only a header click sets -1.
        If intRowIndex < 0 Then
            MsgBox("PLEASE SELECT RECORD TO VIEW REPORT", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Cleared first so that a failed lookup below leaves Nothing, not the entry from an
        ' earlier selection.
        Reports_ESignature_Log = Nothing
        Try
            ' The filter for id 57 is "ESignatureLogId=57". When no row matches, CopyToDataTable
            ' throws on the empty sequence. A missing MyDataTable also throws. In both cases the
            ' catch leaves the table as Nothing and the message below is shown.
            Reports_ESignature_Log = DataTableExtensions.CopyToDataTable(MyDataTable.Select("ESignatureLogId=" & grdLog.Rows(intRowIndex).Cells("ESignatureLogId").Value, "ESignatureLogId"))
        Catch ex As Exception

        End Try

        If Reports_ESignature_Log Is Nothing Then
            MsgBox("UNABLE TO GET E-SIGNATURE LOG", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim Reports_RepType As DataTable
        ' The ReportId of the log row finds the report in the config SQLite database, and that
        ' report's ReportType then finds its ModuleName. Both lookups read Rows(0), so they expect
        ' at least one match.
        Reports_DT = GetSQLiteDataTable("SELECT * FROM Reports Where ReportId=" & Reports_ESignature_Log.Rows(0).Item("ReportId"), strConfigDBName, True, Nothing)
        Reports_RepType = GetSQLiteDataTable("SELECT ModuleName from Reports_Modules Where ReportType='" & Reports_DT.Rows(0).Item("ReportType") & "'", strConfigDBName, True, Nothing)
        ' The path is built from the configured file path, the report name, the module name and
        ' the log entry itself. The two lookup tables are disposed only after their values have
        ' been read here.
        strPDFFileName = GetPDFFileName(ApplicationSetup_DT.Rows(0).Item("FilePath"), Reports_ESignature_Log.Rows(0).Item("ReportName"), Reports_RepType.Rows(0).Item("ModuleName"), Reports_ESignature_Log)
        If Not Reports_DT Is Nothing Then Reports_DT.Dispose()
        If Not Reports_RepType Is Nothing Then Reports_RepType.Dispose()
        If Not IO.File.Exists(strPDFFileName) Then
            MsgBox("SELECTED RECORD REPORT FILE DOES NOT EXIST. PLEASE DOUBLE CLICK RECORD AND REGNERATE REPORT", MsgBoxStyle.Information)
            Exit Sub
        Else
            ' pdfPath is a shared value set before File_Viewer is created and shown.
            pdfPath = strPDFFileName
            objFileViewer = New File_Viewer
            objFileViewer.BringToFront()
            objFileViewer.Show()
            Exit Sub
        End If
    End Sub

    Private Sub tblControls_Paint(sender As Object, e As PaintEventArgs) Handles tblControls.Paint

    End Sub

    Private Sub grdLog_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdLog.CellContentClick
        intRowIndex = e.RowIndex
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' The control is only hidden, so its fields and MyDataTable stay as they are until the
        ' next load.
        Me.Visible = False
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim ClassVersion As Integer
        ' The timer is switched off first, so one enabling of Timer1 gives exactly one load.
        Timer1.Enabled = False
        intRowIndex = 0
        lblReportName.Text = strReportName
        ClassVersion = GetClassFileVersion.ToString.Replace(".", "")
        If ClassVersion > 2207 Then
            If strTitle <> String.Empty Then lblConnectionTitle.Text = strTitle
        End If
        ' Columns are rebuilt before binding, because AutoGenerateColumns is off and only the
        ' columns added there show data.
        InitializeGrid()
        ' When the user's level is above the report's level, no query is run. For example, a user
        ' at level 3 on a level 2 report sees no rows. MyDataTable then keeps whatever it held
        ' before.
        If intESignatureUserLevel > intESignatureLevel Then
            grdLog.DataSource = Nothing
        Else
            strQuery = "SELECT * FROM E_Signature_Log WHERE ReportId=" & lngReportId
            ' Level 1 users see entries whose FromDateTime lies in the given date range. Level 2
            ' and level 3 users see only entries that are still unsigned at their own level.
            If intESignatureUserLevel = 1 Then
                strQuery &= " AND (FromDateTime between '" & TranslateDateTime(strFromDate) & "' AND '" & TranslateDateTime(strTodate) & "')"
            ElseIf intESignatureUserLevel = 2 Then
                strQuery &= " AND LoginName_L2 is NULL"
            ElseIf intESignatureUserLevel = 3 Then
                strQuery &= " AND LoginName_L3 is NULL"
            End If
            ' A unit filter is added only when exactly one of Sub_UnitId and UnitId is set. If
            ' both are above 0, or both are 0, neither filter is applied.
            If Sub_UnitId > 0 And UnitId = 0 Then
                strQuery &= " AND Sub_UnitId=" & Sub_UnitId
            End If

            If Sub_UnitId = 0 And UnitId > 0 Then
                strQuery &= " AND UnitId=" & UnitId
            End If

            If ProductId > 0 Then
                strQuery &= " AND ProductId=" & ProductId
            End If

            If ShiftId > 0 Then
                strQuery &= " AND ShiftId=" & ShiftId
            End If

            strQuery &= " ORDER BY FromDateTime"
            ' This prepares strSQlConnectionString, which the next call uses.
            GetLogSQLConnectionString()
            MyDataTable = GetSQLDataTable(strQuery, strSQlConnectionString, True, Nothing)
            grdLog.DataSource = MyDataTable
        End If
    End Sub

    Public Sub InitializeGrid()
        Try
            ' With auto-generation off, each column below binds to its source field through
            ' DataPropertyName.
            grdLog.AutoGenerateColumns = False
            grdLog.AllowUserToAddRows = False

            grdLog.Columns.Clear()

            grdLog.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
            grdLog.RowTemplate.Height = 30

            ' The id column is hidden but is required. Both row handlers read
            ' Cells("ESignatureLogId") by this name to find the entry in MyDataTable.
            Dim objColumnCombo As DataGridViewColumn = New DataGridViewColumn
            objColumnCombo = New DataGridViewTextBoxColumn()
            objColumnCombo.HeaderText = "ESignatureLogId"
            objColumnCombo.DataPropertyName = "ESignatureLogId"
            objColumnCombo.Name = "ESignatureLogId"
            objColumnCombo.Width = 0
            objColumnCombo.Visible = False
            grdLog.Columns.Add(objColumnCombo)

            If DisplayBatch Then
                objColumnCombo = New DataGridViewTextBoxColumn()
                objColumnCombo.HeaderText = "Batch No"
                objColumnCombo.DataPropertyName = "BatchNo"
                objColumnCombo.Name = "BatchNo"
                objColumnCombo.Width = 250
                objColumnCombo.ReadOnly = True
                grdLog.Columns.Add(objColumnCombo)
            End If

            If DisplayLot Then
                objColumnCombo = New DataGridViewTextBoxColumn()
                objColumnCombo.HeaderText = "Lot No"
                objColumnCombo.DataPropertyName = "LotNo"
                objColumnCombo.Name = "LotNo"
                objColumnCombo.Width = 250
                objColumnCombo.ReadOnly = True
                grdLog.Columns.Add(objColumnCombo)
            End If

            objColumnCombo = New DataGridViewTextBoxColumn()
            objColumnCombo.HeaderText = "From Date Time"
            objColumnCombo.DataPropertyName = "FromDateTime"
            objColumnCombo.Name = "FromDateTime"
            objColumnCombo.Width = 150
            objColumnCombo.ReadOnly = True
            grdLog.Columns.Add(objColumnCombo)

            objColumnCombo = New DataGridViewTextBoxColumn()
            objColumnCombo.HeaderText = "To Date Time"
            objColumnCombo.DataPropertyName = "ToDateTime"
            objColumnCombo.Name = "ToDateTime"
            objColumnCombo.Width = 150
            objColumnCombo.ReadOnly = True
            grdLog.Columns.Add(objColumnCombo)


            objColumnCombo = New DataGridViewTextBoxColumn()
            objColumnCombo.HeaderText = "Log Date Time"
            objColumnCombo.DataPropertyName = "LogDateTime_L1"
            objColumnCombo.Name = "LogDateTime_L1"
            objColumnCombo.Width = 150
            objColumnCombo.ReadOnly = True
            grdLog.Columns.Add(objColumnCombo)

            objColumnCombo = New DataGridViewTextBoxColumn()
            objColumnCombo.HeaderText = ApplicationSetup_DT.Rows(0).Item("EsignatureGroupLabel1") & " Name"
            objColumnCombo.DataPropertyName = "LoginName_L1"
            objColumnCombo.Name = "LoginName_L1"
            objColumnCombo.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            objColumnCombo.Width = 200
            objColumnCombo.ReadOnly = True
            grdLog.Columns.Add(objColumnCombo)

            ' ESignatureComment1 picks the level 1 comment columns. A value of 0 shows only
            ' Comments, 1 shows only Comments Category, and any other value shows both. Levels 2
            ' and 3 use the same rule.
            If ApplicationSetup_DT.Rows(0).Item("ESignatureComment1") <> 1 Then
                objColumnCombo = New DataGridViewTextBoxColumn()
                objColumnCombo.HeaderText = ApplicationSetup_DT.Rows(0).Item("EsignatureGroupLabel1") & " Comments"
                objColumnCombo.DataPropertyName = "Comments_L1"
                objColumnCombo.Name = "Comments_L1"
                objColumnCombo.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                objColumnCombo.Width = 250
                objColumnCombo.ReadOnly = True
                grdLog.Columns.Add(objColumnCombo)
            End If


            If ApplicationSetup_DT.Rows(0).Item("ESignatureComment1") <> 0 Then
                objColumnCombo = New DataGridViewTextBoxColumn()
                objColumnCombo.HeaderText = ApplicationSetup_DT.Rows(0).Item("EsignatureGroupLabel1") & " Comments Category"
                objColumnCombo.DataPropertyName = "CommentsCategory_L1"
                objColumnCombo.Name = "CommentsCategory_L1"
                objColumnCombo.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                objColumnCombo.Width = 250
                objColumnCombo.ReadOnly = True
                grdLog.Columns.Add(objColumnCombo)
            End If


            ' Level 2 columns appear only when the configured ESignatureLevel is 2 or more, and
            ' the level 3 columns below only when it is 3 or more.
            If ApplicationSetup_DT.Rows(0).Item("ESignatureLevel") >= 2 Then
                objColumnCombo = New DataGridViewTextBoxColumn()
                objColumnCombo.HeaderText = "Log Date Time"
                objColumnCombo.DataPropertyName = "LogDateTime_L2"
                objColumnCombo.Name = "LogDateTime_L2"
                objColumnCombo.Width = 125
                objColumnCombo.ReadOnly = True
                grdLog.Columns.Add(objColumnCombo)


                objColumnCombo = New DataGridViewTextBoxColumn()
                objColumnCombo.HeaderText = ApplicationSetup_DT.Rows(0).Item("EsignatureGroupLabel2") & " Name"
                objColumnCombo.DataPropertyName = "LoginName_L2"
                objColumnCombo.Name = "LoginName_L2"
                objColumnCombo.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                objColumnCombo.Width = 200
                objColumnCombo.ReadOnly = True
                grdLog.Columns.Add(objColumnCombo)

                If ApplicationSetup_DT.Rows(0).Item("ESignatureComment2") <> 1 Then
                    objColumnCombo = New DataGridViewTextBoxColumn()
                    objColumnCombo.HeaderText = ApplicationSetup_DT.Rows(0).Item("EsignatureGroupLabel2") & " Comments"
                    objColumnCombo.DataPropertyName = "Comments_L2"
                    objColumnCombo.Name = "Comments_L2"
                    objColumnCombo.Width = 250
                    objColumnCombo.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                    objColumnCombo.ReadOnly = True
                    grdLog.Columns.Add(objColumnCombo)
                End If

                If ApplicationSetup_DT.Rows(0).Item("ESignatureComment2") <> 0 Then
                    objColumnCombo = New DataGridViewTextBoxColumn()
                    objColumnCombo.HeaderText = ApplicationSetup_DT.Rows(0).Item("EsignatureGroupLabel2") & " Comments Category"
                    objColumnCombo.DataPropertyName = "CommentsCategory_L2"
                    objColumnCombo.Name = "CommentsCategory_L2"
                    objColumnCombo.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                    objColumnCombo.Width = 250
                    objColumnCombo.ReadOnly = True
                    grdLog.Columns.Add(objColumnCombo)
                End If
            End If

            If ApplicationSetup_DT.Rows(0).Item("ESignatureLevel") >= 3 Then
                objColumnCombo = New DataGridViewTextBoxColumn()
                objColumnCombo.HeaderText = "Log Date Time"
                objColumnCombo.DataPropertyName = "LogDateTime_L3"
                objColumnCombo.Name = "LogDateTime_L3"
                objColumnCombo.Width = 125
                objColumnCombo.ReadOnly = True
                grdLog.Columns.Add(objColumnCombo)


                objColumnCombo = New DataGridViewTextBoxColumn()
                objColumnCombo.HeaderText = ApplicationSetup_DT.Rows(0).Item("EsignatureGroupLabel3") & " Name"
                objColumnCombo.DataPropertyName = "LoginName_L3"
                objColumnCombo.Name = "LoginName_L3"
                objColumnCombo.Width = 200
                objColumnCombo.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                objColumnCombo.ReadOnly = True
                grdLog.Columns.Add(objColumnCombo)

                If ApplicationSetup_DT.Rows(0).Item("ESignatureComment3") <> 1 Then
                    objColumnCombo = New DataGridViewTextBoxColumn()
                    objColumnCombo.HeaderText = ApplicationSetup_DT.Rows(0).Item("EsignatureGroupLabel3") & " Comments"
                    objColumnCombo.DataPropertyName = "Comments_L3"
                    objColumnCombo.Name = "Comments_L3"
                    objColumnCombo.Width = 250
                    objColumnCombo.ReadOnly = True
                    objColumnCombo.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                    grdLog.Columns.Add(objColumnCombo)
                End If

                If ApplicationSetup_DT.Rows(0).Item("ESignatureComment3") <> 0 Then
                    objColumnCombo = New DataGridViewTextBoxColumn()
                    objColumnCombo.HeaderText = ApplicationSetup_DT.Rows(0).Item("EsignatureGroupLabel3") & " Comments Category"
                    objColumnCombo.DataPropertyName = "CommentsCategory_L3"
                    objColumnCombo.Name = "CommentsCategory_L3"
                    objColumnCombo.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                    objColumnCombo.Width = 250
                    objColumnCombo.ReadOnly = True
                    grdLog.Columns.Add(objColumnCombo)
                End If
            End If
            Exit Sub
        Catch ex As Exception

        End Try
    End Sub

    Private Sub grdLog_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdLog.CellDoubleClick
        ' RowIndex is -1 for a header double-click, which is ignored.
        If e.RowIndex < 0 Then Exit Sub

        Try
            ' The same id lookup as in cmdReport_Click is done here. The entry is copied into the
            ' shared Reports_ESignature_Log table before GetESignatureDetails is called.
            Reports_ESignature_Log = DataTableExtensions.CopyToDataTable(MyDataTable.Select("ESignatureLogId=" & grdLog.Rows(e.RowIndex).Cells("ESignatureLogId").Value, "ESignatureLogId"))
            Report_Builder.GetESignatureDetails()
        Catch ex As Exception

        End Try
        ' This runs whether or not the lookup and details step succeeded, and then the control is
        ' hidden.
        DisplayPleaseWaitControl(frmWait, False)
        Me.Visible = False
    End Sub

    Private Sub grdLog_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdLog.CellMouseClick
        ' This fires for any cell click, while CellContentClick fires only on cell content, so a
        ' click anywhere in a row updates the selection.
        intRowIndex = e.RowIndex
    End Sub
End Class
