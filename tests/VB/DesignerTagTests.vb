Imports System.IO
Imports System.Windows.Forms

''' <summary>The tag screens of 007 (Tag_Config, Tag_Config_Manage, Tag_Grouping, Tag_Import) from the menu.</summary>
<Collection("AldeBex")>
Public Class DesignerTagTests

    <Fact>
    Public Sub TagConfig_AddsEditsAndDeletesTickedTagsOfTheOPCHDASource()
        AldeBexUi.Prepare()
        File.WriteAllLines(Path.Combine(Application.StartupPath, "ProcessData.csv"), {"TagName,TimeStamp,Value,Quality",
            "TT101,2024-01-05 10:00:00,20,Good", "PT102,2024-01-05 10:00:00,1.5,Good"})
        AldeBexUi.Login()
        Dim frmTags As AldeBex.Tag_Config = AldeBexUi.OpenMenu("Tag_Config")
        AldeBexUi.Pump(1500)
        frmTags.cmbReportType.SelectedValue = "DL"
        frmTags.cmdPopulateTags.PerformClick()
        AldeBexUi.Pump()
        frmTags.trvSource.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "TT101").Checked = True
        frmTags.cmdAddTags.PerformClick()
        AldeBexUi.Pump()
        DesignerUi.AssertMessage("TAGS ADDED SUCESSFULLY")
        Assert.Equal("TT101", AldeBexUi.Query("Select TagPath From Tag_Configuration Where SourceId=1 And TagGroup='DL'").Rows(0)(0))
        frmTags.grdReportsTags.Rows(0).Cells("TagName").Value = "Reactor temperature"
        DesignerUi.Raise(frmTags, "grdReportsTags_CellEndEdit", New DataGridViewCellEventArgs(5, 0))
        Assert.Equal("Reactor temperature", AldeBexUi.Query("Select TagName From Tag_Configuration Where TagPath='TT101'").Rows(0)(0))
        frmTags.grdReportsTags.Rows(0).Selected = True
        frmTags.cmdDelete.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal(0, AldeBexUi.Query("Select * From Tag_Configuration").Rows.Count)
        frmTags.Close()
    End Sub

    <Fact>
    Public Sub TagConfigManage_AddsFindsEditsAndDeletesATag()
        AldeBexUi.Prepare()
        AldeBexUi.Login()
        Dim frmTag As AldeBex.Tag_Config_Manage = AldeBexUi.OpenMenu("Tag_Config_Manage")
        Dim ucBar = AldeBexUi.ToolBar(frmTag)
        ucBar.cmdAdd.PerformClick()
        frmTag.cmbSourceType.SelectedIndex = 0
        frmTag.cmbReportType.SelectedValue = "DL"
        frmTag.txtTagName.Text = "Temperature"
        frmTag.txtTagPath.Text = "TT101"
        ucBar.cmdSave.PerformClick()
        AldeBexUi.Pump()
        DesignerUi.AssertMessage("NEW RECORD ADDED SUCESSFULLY")
        DesignerUi.PickOnSearch("Temperature")
        ucBar.cmdFind.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal("TT101", frmTag.txtTagPath.Text)
        frmTag.txtTagPath.Text = "TT102"
        ucBar.cmdSave.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal("TT102", AldeBexUi.Query("Select TagPath From Tag_Configuration Where TagName='Temperature'").Rows(0)(0))
        ucBar.cmdDelete.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal(0, AldeBexUi.Query("Select * From Tag_Configuration").Rows.Count)
        frmTag.Close()
    End Sub

    <Fact>
    Public Sub TagGrouping_SavesTheTagsPickedForAUnitAndShowsThemAgain()
        AldeBexUi.Prepare()
        AldeBexUi.Query("Insert Into Units (UnitName, GroupLevel, UnitGroupId) Values ('Reactor', 0, 0)")
        AldeBexUi.Query("Insert Into Tag_Configuration (SourceId, SourceType, TagGroup, TagName, TagPath) Values (1, 'OPC HDA', 'DL', 'Temperature', 'TT101'), (1, 'OPC HDA', 'DL', 'Pressure', 'PT102')")
        AldeBexUi.Login()
        Dim frmGroup As AldeBex.Tag_Grouping = AldeBexUi.OpenMenu("Tag_Grouping")
        Dim ucBar = AldeBexUi.ToolBar(frmGroup)
        ucBar.cmdAdd.PerformClick()
        frmGroup.cmbSource.SelectedIndex = 0
        frmGroup.cmbUnit.SelectedIndex = 1
        Dim cmbTag As ComboBox = frmGroup.frmTagSelection.Controls.Find("cmbTag", True)(0)
        Dim cmdAddTag As Button = frmGroup.frmTagSelection.Controls.Find("cmdAddTag", True)(0)
        For Each strTag As String In {"Temperature", "Pressure"}
            cmbTag.SelectedIndex = cmbTag.FindString(strTag)
            cmdAddTag.PerformClick()
        Next
        ucBar.cmdSave.PerformClick()
        AldeBexUi.Pump()
        DesignerUi.AssertMessage("NEW RECORD ADDED SUCESSFULLY")
        Assert.Equal("1,2", AldeBexUi.Query("Select TagConfigIds From Tag_Grouping").Rows(0)(0))
        ucBar.cmdAdd.PerformClick()
        DesignerUi.PickOnSearch("Reactor")
        ucBar.cmdFind.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal("1,2", frmGroup.frmTagSelection.strTagConfigIds)
        ucBar.cmdDelete.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal(0, AldeBexUi.Query("Select * From Tag_Grouping").Rows.Count)
        frmGroup.Close()
    End Sub

    ''' <summary>Runs Tag_Import's Process button for one action and waits for its worker.</summary>
    Private Shared Sub Process(ByVal frmImport As AldeBex.Tag_Import, ByVal intAction As Integer, ByVal strType As String, ByVal strSourceText As String, ByVal strPath As String)
        frmImport.cmbAction.SelectedIndex = intAction
        frmImport.cmbActionType.SelectedValue = strType
        frmImport.cmbSource.SelectedIndex = frmImport.cmbSource.FindStringExact(strSourceText)
        frmImport.txtExcelFilePath.Text = strPath
        frmImport.cmdProcessFile.PerformClick()
        AldeBexUi.Pump(500)
        Dim dtEnd As Date = Now.AddSeconds(30)
        Do Until frmImport.cmdProcessFile.Enabled OrElse Now > dtEnd
            AldeBexUi.Pump(100)
        Loop
    End Sub

    <Fact>
    Public Sub TagImport_ExportsTheTagListAndImportsItBackWithTheBadRowInTheErrorGrid()
        AldeBexUi.Prepare()
        AldeBexUi.Query("Insert Into Tag_Configuration (SourceId, SourceType, TagGroup, TagName, TagPath) Values (1, 'OPC HDA', 'DL', 'Temperature', 'TT101')")
        AldeBexUi.Login()
        Dim frmImport As AldeBex.Tag_Import = AldeBexUi.OpenMenu("Tag_Import")
        Dim strDir As String = Path.GetDirectoryName(ZalnoLix.modDeclaration.strDBPath)
        Process(frmImport, 0, "TCD", "Process Data", strDir)
        Dim strFile As String = Path.Combine(strDir, "Process Data_TCD_1.xlsx")
        Dim objBook As NPOI.XSSF.UserModel.XSSFWorkbook
        Using objStream As New FileStream(strFile, FileMode.Open)
            objBook = New NPOI.XSSF.UserModel.XSSFWorkbook(objStream)
        End Using
        Dim objSheet = objBook.GetSheet("SourceId")
        Assert.Equal("TT101", objSheet.GetRow(1).GetCell(3).StringCellValue)
        objSheet.GetRow(1).GetCell(2).SetCellValue("Reactor temperature")
        For Each strRow As String() In {New String() {"0", "DL", "Pressure", "PT102", "", "0"}, New String() {"0", "DL", "No path", "", "", "0"}}
            Dim objRow = objSheet.CreateRow(objSheet.LastRowNum + 1)
            For intCell As Integer = 0 To 5
                objRow.CreateCell(intCell).SetCellValue(strRow(intCell))
            Next
        Next
        Using objStream As New FileStream(strFile, FileMode.Create)
            objBook.Write(objStream)
        End Using

        Process(frmImport, 1, "TC", "Process Data", strFile)
        Assert.Equal("Reactor temperature", AldeBexUi.Query("Select TagName From Tag_Configuration Where TagPath='TT101'").Rows(0)(0))
        Assert.Equal(1, AldeBexUi.Query("Select * From Tag_Configuration Where TagPath='PT102' And SourceId=1").Rows.Count)
        Dim dtErrors As DataTable = frmImport.grdErrorGrid.DataSource
        Assert.Equal("Tag Path cannot be blank", dtErrors.Rows.Cast(Of DataRow).Single()("ImportError"))
        frmImport.Close()
    End Sub
End Class
