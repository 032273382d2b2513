Imports System.IO
Imports System.Windows.Forms

''' <summary>The tag screens of 007 (Tag_Config, Tag_Config_Manage, Tag_Grouping, Tag_Import) from the menu.</summary>
<Collection("AldeBex")>
Public Class DesignerTagTests

    <Fact>
    Public Sub TagConfig_AddsEditsAndDeletesTicketTagsOfTheOPCHDASource()
        AldeBexUi.Prepare()
        File.WriteAllLines(Path.Combine(Application.StartupPath, "ProcessData.csv"), {"TagName,TimeStamp,Value,Quality",
            "TT101,2024-01-05 10:00:00,20,Good", "PT102,2024-01-05 10:00:00,1.5,Good"})
        AldeBexUi.Login()
        Dim frmTags As AldeBex.Tag_Config = AldeBexUi.OpenMenu("Tag_Config")
        AldeBexUi.Pump(1500)
        frmTags.cmbReportType.SelectedValue = "DL"
        frmTags.cmdPopulateTags.PerformClick()
        AldeBexUi.Pump()
        Assert.Equal({"TT101", "PT102"}, frmTags.trvSource.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        frmTags.trvSource.Nodes(0).Checked = True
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
End Class
