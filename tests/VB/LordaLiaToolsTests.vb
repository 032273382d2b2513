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
