Imports System.IO
Imports ZalnoLix

''' <summary>
''' clsPROFICY_HISTORIAN_API over ProficyHistorianUserAPI's user API types and the historian stand-in serving a process-data file.
''' </summary>
Public Class EngineHistorianTests

    ''' <summary>
    ''' The tests write a process-data CSV into the folder TestHome.Prepare returns and connect
    ''' clsPROFICY_HISTORIAN_API to get a handle. They then call ReadTagValue with a tags table of
    ''' TagConfigId and TagPath, a time range, an interval of 60 and a pattern code. The results are
    ''' rows keyed by TagConfigId, with the value as text.
    ''' </summary>
    <Fact>
    Public Sub ReadTagValue_ReadsRawSampledAndMultiTagValues()
        File.WriteAllLines(Path.Combine(TestHome.Prepare(), "ProcessData.csv"), {"TagName,TimeStamp,Value,Quality",
            "TT101,2024-01-05 10:00:00,20,Good", "TT101,2024-01-05 10:02:00,24,Good", "PT102,2024-01-05 10:00:00,1.5,Bad"})
        Dim dtTags As New DataTable
        dtTags.Columns.Add("TagConfigId", GetType(Long))
        dtTags.Columns.Add("TagPath")
        dtTags.Rows.Add(7L, "TT101")
        dtTags.Rows.Add(9L, "PT102")
        Dim objAPI As New clsPROFICY_HISTORIAN_API
        Dim intHandle As Integer = objAPI.ConnectPROFICY_HISTORIANServer("Plant", "user", "password", False)
        Dim dtRaw As DataTable = objAPI.ReadTagValue(dtTags, "2024-01-05 10:00:00", "2024-01-05 10:02:00", 60, intHandle, "R", Nothing, False)
        Dim dtSampled As DataTable = objAPI.ReadTagValue(dtTags, "2024-01-05 10:00:00", "2024-01-05 10:02:00", 60, intHandle, "S", Nothing, False)
        Dim dtMulti As DataTable = objAPI.ReadTagValue(dtTags, "2024-01-05 10:00:00", "2024-01-05 10:02:00", 60, intHandle, "MT", Nothing, False)

        Assert.Equal({"20", "24", "1.5"}, dtRaw.AsEnumerable().Select(Function(r) r("Value").ToString).ToArray())
        Assert.Equal("Bad", dtRaw.Rows(2)("Quality"))
        ' Sampled every 60 seconds between 20 at 10:00 and 24 at 10:02, the 10:01 sample is the
        ' midpoint, 22.
        Assert.Equal("22", dtSampled.Select("TagConfigId=7 AND LogDateTime='2024-01-05 10:01:00'")(0)("Value"))
        ' PT102's only sample has Bad quality, and the MT read shows it as "*" instead of 1.5.
        Assert.Equal("*", dtMulti.Select("TagConfigId=9")(0)("Value"))
    End Sub

    <Fact>
    Public Sub ReadTagValue_ReadsATagPathWithAQuoteInEveryPattern_AndKeepsSubseconds()
        ' There is no header row here, and the first tag path contains a single quote, which each
        ' pattern must still read.
        File.WriteAllLines(Path.Combine(TestHome.Prepare(), "ProcessData.csv"), {"TT'101,2024-01-05 10:00:00,20,Good", "TT102,2024-01-05 10:00:00,30,Good"})
        Dim dtTags As New DataTable
        dtTags.Columns.Add("TagConfigId", GetType(Long))
        dtTags.Columns.Add("TagPath")
        dtTags.Rows.Add(7L, "TT'101")
        dtTags.Rows.Add(9L, "TT102")
        Dim objAPI As New clsPROFICY_HISTORIAN_API
        Dim intHandle As Integer = objAPI.ConnectPROFICY_HISTORIANServer("Plant", "user", "password", False)
        For Each strPattern As String In {"R", "S", "MR", "MT"}
            Dim dtRead As DataTable = objAPI.ReadTagValue(dtTags, "2024-01-05 10:00:00", "2024-01-05 10:02:00", 60, intHandle, strPattern, Nothing, False)
            Assert.Equal({"20", "30"}, {7, 9}.Select(Function(i) dtRead.Select("TagConfigId=" & i)(0)("Value").ToString).ToArray())
        Next
        ' The time is 60 seconds after the Unix epoch plus 250000000 nanoseconds, that is 250 ms,
        ' giving 00:01:00.250 UTC converted to local time.
        Assert.Equal(New DateTime(1970, 1, 1, 0, 1, 0, 250, DateTimeKind.Utc).ToLocalTime, objAPI.TranslateTimeStamp(60, 250000000))
    End Sub

End Class
