' Lets the user browse a report folder tree, list a folder's files in a grid, open one in an
' embedded web browser, and search or delete files. The root folder is the FilePath of the first
' ApplicationSetup row in the SQLite config database, and subfolders load only when a node
' expands. View fills the shared table tmpTbl, which Search then filters and Delete reads; after
' each bind a check box column is added, with a header box that ticks every row. Closing the form,
' or pressing Close, ends the whole application.
Imports System.IO
Imports System.ComponentModel
Imports ZalnoLix.modDeclaration
Imports ZalnoLix
Public Class AutoReportViewer
    ''' <summary>
    ''' Tags on tree nodes; the shown code assigns only Drive, to the root, and Folder, to
    ''' subfolders.
    ''' </summary>
    Private Enum ItemType
        Drive
        Folder
        File
    End Enum
    Private tmpDetaSet As DataSet
    Private newNode As Object
    Private Filetext As String = ""
    ''' <summary>
    ''' File list built by View; Search filters this full list each time, not the list currently
    ''' shown.
    ''' </summary>
    Private tmpTbl As DataTable
    ''' <summary>
    ''' Folder part of a listed file path, such as "C:\R\" from "C:\R\a.pdf"; in the subfolder
    ''' branch it ends up as the folder of the last file listed.
    ''' </summary>
    Private FolderName As String = ""
    ''' <summary>
    ''' Header check box laid over the check box column; one instance is reused across every bind.
    ''' </summary>
    Dim WithEvents chekHeader As New CheckBox
    Dim strWidth As String
    Dim strHight As String

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Sets the form size from the SetWidth and SetHight app settings when both are non-empty and
    ''' neither is "0". For example, "1024" and "768" give 1024 by 768. If either is empty or "0",
    ''' the form covers the primary screen's bounds. The string values are converted to integers
    ''' implicitly.
    ''' </summary>
    Public Sub MoveWindowToProjector()
        Dim process_Arr As Process = New Process
        Dim screen__Arr() As Screen = Screen.AllScreens
        Dim screen__IntCnt As Integer = Screen.AllScreens.Length

        Dim GetCommandLines As String() = Environment.GetCommandLineArgs()
        Dim GetHandle As IntPtr = Me.Handle
        Dim ScreenNumStr As String = String.Empty
        ScreenNumStr = Screen.PrimaryScreen.DeviceName
        strHight = System.Configuration.ConfigurationSettings.AppSettings("SetHight")
        strWidth = System.Configuration.ConfigurationSettings.AppSettings("SetWidth")
        If Not String.IsNullOrEmpty(strHight) And Not String.IsNullOrEmpty(strWidth) Then
            If strHight.Trim <> String.Empty And strWidth.Trim <> String.Empty Then
                If strHight.Trim <> "0" And strWidth.Trim <> "0" Then
                    Me.Width = strWidth
                    Me.Height = strHight
                Else
                    Me.Width = Screen.PrimaryScreen.Bounds.Width
                    Me.Height = Screen.PrimaryScreen.Bounds.Height
                End If

            Else
                Me.Width = Screen.PrimaryScreen.Bounds.Width
                Me.Height = Screen.PrimaryScreen.Bounds.Height
            End If
        Else
            Me.Width = Screen.PrimaryScreen.Bounds.Width
            Me.Height = Screen.PrimaryScreen.Bounds.Height
        End If
    End Sub
    ''' <summary>
    ''' Placed at 0,0 before sizing, so a full-screen size covers the primary screen exactly.
    ''' </summary>
    Private Sub FileViewer_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Load the Form In TOP
        Me.Top = 0
        Me.Left = 0

        ' Needs at least one row, since Rows(0) supplies the root folder.
        modDeclaration.ApplicationSetup_DT = GetSQLiteDataTable("Select * from ApplicationSetup", modDeclaration.strConfigDBName)
        MoveWindowToProjector()
        tvFilePath.Nodes.Clear()
        dgvFileDtl.Visible = False
        ' The root text already ends in "\", so children's FullPath holds a doubled separator, for
        ' example "C:\R\\Sub". Windows accepts that form.
        Dim rootNode As TreeNode = tvFilePath.Nodes.Add(modDeclaration.ApplicationSetup_DT.Rows(0)("FilePath").ToString & "\")

        Dim RetStr As String = rootNode.Tag
        rootNode.Tag = ItemType.Drive
        ' Placeholder child so the root shows an expand sign; BeforeExpand replaces it with real
        ' subfolders.
        rootNode.Nodes.Add("FILLER")
    End Sub
    Private Sub chekHeader_Click(sender As Object, e As EventArgs) Handles chekHeader.Click
        ' Commits any pending cell edit first, so the cell being edited also takes the header's
        ' value.
        dgvFileDtl.EndEdit()

        For Each row As DataGridViewRow In dgvFileDtl.Rows
            Dim chk As DataGridViewCheckBoxCell = TryCast(row.Cells("checkBoxColumn"), DataGridViewCheckBoxCell)
            chk.Value = chekHeader.Checked
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds tmpTbl from the selected node and rebinds the grid. The check box column is removed
    ''' first, so FileName and FilePath bind as columns 0 and 1.
    ''' </summary>
    Private Sub btnView_Click(sender As System.Object, e As System.EventArgs) Handles btnView.Click
        chekHeader.Checked = False
        RemoveCheckBoxColumn()
        dgvFileDtl.DataSource = Nothing
        If tvFilePath.SelectedNode Is Nothing Then
            MsgBox("PLEASE SELECT THE FILE TO VIEW", MsgBoxStyle.Information, "Information")
            tvFilePath.Focus()
            Exit Sub
        End If
        dgvFileDtl.Visible = True
        tmpTbl = New DataTable
        tmpTbl.Columns.Add("FileName")
        tmpTbl.Columns.Add("FilePath")
        ' A root whose text is three characters long (a drive such as "D:\") takes the Else branch.
        ' That branch lists the files one level down, in each subfolder, instead of the node's own files.
        If Not (tvFilePath.SelectedNode.Level = 0 And tvFilePath.SelectedNode.Text.Length = 3) Then
            ' Only files directly in the folder are listed; strExtn does not filter them.
            Dim ReportFiles() As String = IO.Directory.GetFiles(tvFilePath.SelectedNode.FullPath)
            Dim strExtn As String = ".pdf"
            If ReportFiles.Length = 0 Then
                MsgBox("No Files in this Panel", MsgBoxStyle.Information,)
                dgvFileDtl.Visible = False
                tvFilePath.Focus()
                Exit Sub
            End If
            FolderName = ReportFiles(0)

            For listInd As Integer = 0 To ReportFiles.Length - 1
                Dim fileInfo As New System.IO.FileInfo(ReportFiles(listInd))
                Dim DRow As DataRow
                DRow = tmpTbl.NewRow()
                DRow("FileName") = fileInfo.Name
                DRow("FilePath") = fileInfo.ToString

                tmpTbl.Rows.Add(DRow)
                ' Strips the file name from the first path to leave the folder, for example
                ' "C:\R\a.pdf" becomes "C:\R\".
                If listInd = 0 Then FolderName = ReportFiles(0).ToString.Replace(fileInfo.Name, "")


            Next
            dgvFileDtl.DataSource = tmpTbl

        Else

            Dim ReportSubDir() As String = IO.Directory.GetDirectories(tvFilePath.SelectedNode.FullPath)
            For Each strSubDir As String In ReportSubDir
                Dim ReportDir() As String = IO.Directory.GetFiles(strSubDir)
                For listInd As Integer = 0 To ReportDir.Length - 1
                    Dim fileInfo As New System.IO.FileInfo(ReportDir(listInd))
                    Dim DRow As DataRow
                    DRow = tmpTbl.NewRow()
                    DRow("FileName") = fileInfo.Name
                    DRow("FilePath") = fileInfo.ToString
                    tmpTbl.Rows.Add(DRow)
                    If listInd = 0 Then FolderName = ReportDir(0).ToString.Replace(fileInfo.Name, "")

                Next
            Next

            ' Here the empty check comes after the loops, because subfolders with no files add
            ' nothing.
            If tmpTbl.Rows.Count = 0 Then
                MsgBox("No Files in this Panel", MsgBoxStyle.Information,)
                dgvFileDtl.Visible = False
                tvFilePath.Focus()
                Exit Sub

            End If
            dgvFileDtl.DataSource = tmpTbl

        End If
        If tmpTbl.Rows.Count > 0 Then
            ' Column 0 (FileName) is widened and made read-only, and column 1 (FilePath) stays
            ' hidden but is read by double-click and Delete.
            dgvFileDtl.Columns(0).Width = 800
            dgvFileDtl.Columns(1).Visible = False
            dgvFileDtl.Columns(0).ReadOnly = True
            AddCheckBoxColumn()
        End If


    End Sub

    Private Sub tvFilePath_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvFilePath.AfterSelect
        ' Any selection enables View; the node itself is read only when View is clicked.
        btnView.Enabled = True

        If tvFilePath.SelectedNode Is Nothing Then
            dgvFileDtl.DataSource = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The delete check box column goes after FileName and FilePath, so their indices stay 0 and 1;
    ''' the header check box over it ticks every row; the Delete button shows with it. It is removed
    ''' before the grid is bound again, else the new FileName and FilePath columns come after it.
    ''' </summary>
    Private Sub RemoveCheckBoxColumn()
        If dgvFileDtl.Columns.Contains("checkBoxColumn") Then dgvFileDtl.Columns.Remove("checkBoxColumn")
    End Sub

    Private Sub AddCheckBoxColumn()
        ' Added after binding, so it takes the last index, after FileName and FilePath.
        Dim checkBoxColumn As New DataGridViewCheckBoxColumn With {.Name = "checkBoxColumn", .HeaderText = String.Empty, .Width = 30}
        dgvFileDtl.Columns.Add(checkBoxColumn)
        ' Row index -1 gives the header cell. A 15-pixel box is centred in it with integer
        ' division: X=800 and Width=30 give 800+(30-15)\2=807.
        Dim rect As Rectangle = dgvFileDtl.GetCellDisplayRectangle(checkBoxColumn.Index, -1, True)
        chekHeader.Size = New Size(15, 15)
        chekHeader.Location = New Point(rect.X + (rect.Width - 15) \ 2, rect.Y + (rect.Height - 15) \ 2)
        ' The same control is reused, so it is added to the grid only once.
        If Not dgvFileDtl.Controls.Contains(chekHeader) Then dgvFileDtl.Controls.Add(chekHeader)
        btnDelete.Visible = True
    End Sub


    Private Sub tvFilePath_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvFilePath.BeforeExpand
        Dim dirName As String = Nothing

        Dim myNode As TreeNode = e.Node

        ' Removes the FILLER placeholder, or the children loaded by an earlier expand, before
        ' listing again.
        myNode.Nodes.Clear()

        ' Any error from GetDirectories, such as a missing or denied folder, is swallowed and
        ' leaves the node with no children.
        Try
            'Determine the Current Node's full path
            Dim FullPath As String = myNode.FullPath
            'Retrieve the sub-directories
            Dim Dirs() As String = IO.Directory.GetDirectories(FullPath)
            For Each sDir As String In Dirs
                'Add it to current node
                Dim subNode As TreeNode = myNode.Nodes.Add(Path.GetFileName(sDir))

                'Create a dummy node to be added under the current folder, to show exapand symbol
                dirName = Path.GetFileName("")
                subNode.Tag = ItemType.Folder
                ' Each subfolder gets its own placeholder, so expanding it runs this handler again
                ' one level down.
                subNode.Nodes.Add("FILLER")
            Next

        Catch ex As Exception

        End Try

    End Sub
    Private Sub btnView_MouseHover(sender As Object, e As System.EventArgs) Handles btnView.MouseHover
        Me.ToolTip1.SetToolTip(Me.btnView, "VIEW REPORT")
    End Sub
    ''' <summary>
    ''' Opens the double-clicked file in a new WebBrowser placed on a panel above the grid. The web
    ''' panel is the form's height minus 150, leaving room for the header.
    ''' </summary>
    Private Sub dgvFileDtl_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFileDtl.CellDoubleClick
        pnlMain.Height = Me.Height
        pnlMain.Width = Me.Width
        pnlHeader.Width = Me.Width
        pnlWebBrowser.Width = Me.Width
        pnlWebBrowser.Height = Me.Height - 150
        If e.ColumnIndex = 0 Then
            ' Row -1 is the header row, which has no file.
            If e.RowIndex = -1 Then Exit Sub

            Dim exArr() As String
            Dim exStr As String = FolderName
            Dim nextStr As String

            Dim webExcel As New WebBrowser()
            pnlWebBrowser.Controls.Add(webExcel)
            webExcel.Dock = DockStyle.Fill
            pnlMain.Visible = True
            pnlWebBrowser.Visible = True
            webExcel.Show()
            If System.IO.File.Exists(dgvFileDtl.Rows(e.RowIndex).Cells(1).Value) Then
                ' Doubled separators, such as "\\" from the root's trailing "\", are collapsed
                ' before navigating.
                webExcel.Navigate(dgvFileDtl.Rows(e.RowIndex).Cells(1).Value.Replace("\\", "\"))
                pnlMain.BringToFront()
                pnlWebBrowser.BringToFront()
            Else
                MsgBox("UNABLE TO OPEN REPORT", MsgBoxStyle.Information, )
                ' Closing the form raises FormClosed, which calls Application.Exit, so a missing
                ' file ends the application.
                Me.Close()
                Exit Sub
            End If

            webExcel.Focus()


        End If
    End Sub
    ''' <summary>
    ''' Deletes every ticked row's file from disk, along with its data row.
    ''' </summary>
    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        If MsgBox("Are You Sure You Want to Delete the File?", MsgBoxStyle.YesNo,) = MsgBoxResult.No Then Exit Sub

        Dim DvRow As Integer
        Dim FileName As String, fileInfo As String
        Dim deletedEMp As Integer = 0
        Dim lastRowIndex As Integer = 0

        lastRowIndex = dgvFileDtl.Rows.Count - 1
        ' Works over a snapshot list, because deleting data rows changes the grid's row collection
        ' during the loop.
        For Each rws As DataGridViewRow In dgvFileDtl.Rows.Cast(Of DataGridViewRow).ToList()
            ' An unset check box cell holds Nothing, which Convert.ToBoolean turns into False.
            Dim retVal As Boolean = Convert.ToBoolean(rws.Cells("checkBoxColumn").Value)
            If retVal Then

                'Files from Search 
                If Not tmpTbl Is Nothing Then
                    If tmpTbl.Rows.Count > 0 Then
                        DvRow = dgvFileDtl.Rows.IndexOf(rws)
                        FileName = dgvFileDtl.Rows(DvRow).Cells(1).Value.ToString
                        fileInfo = dgvFileDtl.Rows(DvRow).Cells(1).Value.ToString.Replace("\\", "\")

                    End If
                Else
                    fileInfo = dgvFileDtl.Rows(DvRow).Cells(1).Value.ToString
                End If
                ' A row whose file no longer exists stays in the grid.
                If System.IO.File.Exists(fileInfo) Then
                    IO.File.Delete(fileInfo)

                    ' Removed through its data row: Mono's RemoveAt on a bound grid drops the last grid row and keeps the data.
                    CType(rws.DataBoundItem, DataRowView).Delete()
                End If
            End If
        Next
        MsgBox("FILE DELETED SUCCESSFULLY", MsgBoxStyle.Information, "Example Transit")

    End Sub

    Private Sub txtSearchFile_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtSearchFile.TextChanged

    End Sub

    ''' <summary>
    ''' With tmpTbl loaded, it filters that table by name. Otherwise it searches the Reports folder
    ''' under the start-up path, including all subfolders.
    ''' </summary>
    Private Sub btnSearch_Click_1(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        Dim rwDVIndex As Integer = 0
        RemoveCheckBoxColumn()
        Try
            If Not tmpTbl Is Nothing Then
                If tmpTbl.Rows.Count > 0 Then
                    Dim sdv As DataTable
                    ' Single quotes are doubled for the Select filter syntax. CopyToDataTable
                    ' throws when nothing matches, and the Catch below turns that into "No Record
                    ' Found".
                    sdv = tmpTbl.[Select]("FileName like '%" & txtSearchFile.Text.Replace("'", "''") & "%'").CopyToDataTable()
                    dgvFileDtl.DataSource = sdv
                End If

            Else

                Dim ReportDir As String = Application.StartupPath & "\Reports\"
                Dim reportDirInfo As New System.IO.DirectoryInfo(ReportDir)
                Dim Files As System.IO.FileInfo()
                Dim dfile As String = ""
                dgvFileDtl.DataSource = Nothing

                Dim dtbl As New DataTable
                dtbl.Columns.Add("FileName")
                dtbl.Columns.Add("FilePath")
                ' Name pattern "*text*.*" searches every subfolder; FileName and FilePath both
                ' receive the full path.
                Files = reportDirInfo.GetFiles("*" + txtSearchFile.Text + "*.*", System.IO.SearchOption.AllDirectories)
                For Each filInd As System.IO.FileInfo In Files
                    dfile = ""
                    dfile = filInd.DirectoryName + "\" + filInd.Name
                    Dim drRow As DataRow = dtbl.NewRow
                    drRow("FileName") = dfile
                    drRow("FilePath") = dfile
                    dtbl.Rows.Add(drRow)
                    ' Lets the form repaint while a large folder tree is scanned.
                    Application.DoEvents()
                Next

                dgvFileDtl.DataSource = dtbl
                dgvFileDtl.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            End If


            dgvFileDtl.Columns(0).Width = 800
            dgvFileDtl.Columns(1).Visible = False
            dgvFileDtl.Columns(0).ReadOnly = True
            AddCheckBoxColumn()
        Catch ex As Exception
            MsgBox("No Record Found", MsgBoxStyle.OkOnly)

        End Try
    End Sub

    Private Sub btnClearAll_Click(sender As System.Object, e As System.EventArgs) Handles btnClearAll.Click
        Dim lastIndex As Integer = dgvFileDtl.RowCount - 1
        ' Counts down so that removing a row does not shift the indexes still to be visited.
        For i As Integer = lastIndex To 0 Step -1
            dgvFileDtl.Rows.RemoveAt(i)
        Next
        dgvFileDtl.DataSource = Nothing
        dgvFileDtl.Visible = False

    End Sub

    Private Sub FileViewer_Closed(sender As System.Object, e As System.EventArgs) Handles Me.Closed
        Me.Controls.Remove(chekHeader)
    End Sub

    Private Sub AutoReportViewer_FormClosed(sender As System.Object, e As System.EventArgs) Handles Me.FormClosed
        ' Closing this form, for any reason, ends the whole application.
        Application.Exit()
    End Sub

    Private Sub cmdReportViwerClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdReportViwerClose.Click
        pnlMain.Visible = False
        pnlWebBrowser.Visible = False
        pnlMain.SendToBack()
        ' Disposes of the WebBrowser created on double-click, so the next one starts on an empty
        ' panel.
        pnlWebBrowser.Controls.Clear()
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Application.Exit()
    End Sub
End Class
