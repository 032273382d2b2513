Imports System.IO
Imports ZalnoLix

''' <summary>
''' clsOPCHDA.ReadTagValue against the OPC HDA stand-in serving a process-data file: the long rows its
''' callers (Pivot.PivotData, GetMKTDataTable, the batch list of Report_Builder) read.
''' </summary>
Public Class EngineOPCHDATests

    ''' <summary>
    ''' The test writes process data, connects clsOPCHDA to a server URL and reads two tags at a
    ''' 60-second step. It checks the long shape of the result and that Pivot turns it into one
    ''' column per tag.
    ''' </summary>
    <Fact>
    Public Sub ReadTagValue_ReturnsOneRowPerTagAndSample()
        File.WriteAllLines(Path.Combine(TestHome.Prepare(), "ProcessData.csv"), {"TagName,TimeStamp,Value,Quality",
            "TT101,2024-01-05 10:00:00,20,Good", "TT101,2024-01-05 10:02:00,24,Good", "PT102,2024-01-05 10:00:00,1.5,Good"})
        Dim dtTags As New DataTable
        dtTags.Columns.Add("TagConfigId", GetType(Long))
        dtTags.Columns.Add("TagPath")
        dtTags.Rows.Add(7L, "TT101")
        dtTags.Rows.Add(9L, "PT102")
        Dim objHDA As New clsOPCHDA
        Dim objServer As Opc.Hda.Server = objHDA.ConnectOPCServer("opchda://localhost/Plant", False)

        Dim dtValues As DataTable = objHDA.ReadTagValue(dtTags, "2024-01-05 10:00:00", "2024-01-05 10:02:00", 60, objServer, Nothing, "", False)

        Assert.Equal({"TagConfigId", "TagPath", "LogDateTime", "TagValue"}, dtValues.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
        ' Between 20 at 10:00 and 24 at 10:02, the 10:01 value is 22.
        Assert.Equal("22", dtValues.Select("TagConfigId=7 AND LogDateTime='2024-01-05 10:01:00'")(0)("TagValue"))
        Dim dtPivot As DataTable = New Pivot(dtValues, Nothing).PivotData("LogDateTime", "TagValue", "TagConfigId")
        ' PivotData names each tag column by TagConfigId in brackets; row 0 is 10:00, where PT102
        ' (id 9) reads 1.5.
        Assert.Equal("1.5", dtPivot.Rows(0)("[9]"))
    End Sub

End Class
