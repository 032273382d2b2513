Imports System.IO
Imports System.Windows.Forms
Imports ZalnoLix

''' <summary>
''' ZalnoLix.ucTagSelection as AldeBex's tag grouping uses it: the tags of a source are offered, added tags
''' make the stored comma list, and a stored list is shown again.
''' </summary>
Public Class EngineTagSelectionTests
    Inherits EngineConfigCopy

    <Fact>
    Public Sub AddedTagsMakeTheListThatDisplayTagsShowsAgain()
        Dim lngTT As Long = modSQLite.InsertSQLLiteRecordQuery("INSERT INTO Tag_Configuration (SourceId, TagName, TagPath) VALUES (4, 'TT101', 'Line1.TT101')", "Config_DB.db", False)
        Dim lngPT As Long = modSQLite.InsertSQLLiteRecordQuery("INSERT INTO Tag_Configuration (SourceId, TagName, TagPath) VALUES (4, 'PT102', 'Line1.PT102')", "Config_DB.db", False)

        Dim objSelection As New ucTagSelection With {.strType = "G", .SourceId = 4}
        objSelection.PopulateTags()
        Dim cmbTag As ComboBox = objSelection.Controls.Find("cmbTag", True)(0)
        Dim cmdAddTag As Button = objSelection.Controls.Find("cmdAddTag", True)(0)
        For Each intIndex As Integer In {1, 0, 1}
            cmbTag.SelectedIndex = intIndex
            cmdAddTag.PerformClick()
        Next
        Assert.Equal(lngTT & "," & lngPT, objSelection.strTagConfigIds)

        Dim objShown As New ucTagSelection
        objShown.DisplayTags(objSelection.strTagConfigIds)
        Assert.Equal({"PT102 (Line1.PT102)", "TT101 (Line1.TT101)"}, objShown.MyTagDataTable.AsEnumerable().Select(Function(r) r("TagName").ToString).OrderBy(Function(s) s).ToArray())
    End Sub

End Class
