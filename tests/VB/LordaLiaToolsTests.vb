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

End Class
