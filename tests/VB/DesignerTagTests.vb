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
End Class
