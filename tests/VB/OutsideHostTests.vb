Imports System.IO
Imports ZalnoLix

''' <summary>
''' The engine's OPC DA and historian Client Access readers over the stand-ins serving a process-data file the
''' test writes, the OPC HDA reader's refusal of an unknown tag, and AldeBex's task registration over the task
''' folder stand-in. (The OPC HDA and user API reads are in EngineOPCHDATests and EngineHistorianTests.)
''' </summary>
Public Class OutsideHostTests

    Private Function WriteProcessData() As DataTable
        File.WriteAllLines(Path.Combine(TestHome.Prepare(), "ProcessData.csv"), {"TagName,TimeStamp,Value,Quality",
            "TT101,2024-01-05 10:00:00,20,Good", "TT101,2024-01-05 10:02:00,24,Good", "PT102,2024-01-05 10:00:00,1.5,Bad"})
        Dim dtTags As New DataTable
        dtTags.Columns.Add("TagConfigId", GetType(Long))
        dtTags.Columns.Add("TagPath")
        dtTags.Rows.Add(7L, "TT101")
        dtTags.Rows.Add(9L, "PT102")
        Return dtTags
    End Function

    <Fact>
    Public Sub OPCDA_ReadTagValue_ReadsEachTagsValueNow()
        Dim dtTags As DataTable = WriteProcessData()
        Dim objDA As New clsOPCDA
        Dim objServer As GBDAAutomation.OPCServer = objDA.ConnectOPCServer("ProcessData", "", False)

        Dim dtValues As DataTable = objDA.ReadTagValue(dtTags, objServer)

        Assert.Equal("24", dtValues.Select("TagConfigId=7")(0)("TagValue"))
        Assert.Equal("1.5", dtValues.Select("TagConfigId=9")(0)("TagValue"))
    End Sub

    <Fact>
    Public Sub ProficyClientAccess_ReadTagValue_ReadsInterpolatedValues()
        Dim dtTags As DataTable = WriteProcessData()
        Dim objHistorian As New clsPROFICY_HISTORIAN
        Dim objConnection = objHistorian.ConnectPROFICY_HISTORIANServer("Plant", False)

        Dim dtValues As DataTable = objHistorian.ReadTagValue(dtTags, "2024-01-05 10:00:00", "2024-01-05 10:02:00", 60, objConnection, Nothing, "", False)

        Assert.Equal({"22", "24"}, dtValues.Select("TagConfigId=7").Select(Function(r) r("Value").ToString).ToArray())
        Assert.Equal("0", dtValues.Select("TagConfigId=9")(0)("Quality"))
    End Sub

    <Fact>
    Public Sub OPCHDA_ReadTagValue_RefusesAnUnknownTag()
        Dim dtTags As DataTable = WriteProcessData()
        dtTags.Rows.Add(11L, "FT103")
        Dim objHDA As New clsOPCHDA
        Dim objServer As Opc.Hda.Server = objHDA.ConnectOPCServer("opchda://localhost/Plant", False)
        Dim strError As String = ""

        Dim dtValues As DataTable = objHDA.ReadTagValue(dtTags, "2024-01-05 10:00:00", "2024-01-05 10:02:00", 60, objServer, Nothing, "", False, strError)

        Assert.Null(dtValues)
        Assert.Equal("TAG IS INVALID FT103", strError)
        ' The refused read leaves no item on the server, so the next read on the same connection works.
        dtTags.Rows.RemoveAt(2)
        Assert.Equal("20", objHDA.ReadTagValue(dtTags, "2024-01-05 10:00:00", "2024-01-05 10:02:00", 60, objServer, Nothing, "", False).Select("TagConfigId=7")(0)("TagValue"))
    End Sub

    <Fact>
    Public Sub ScheduleTask_RegistersFindsAndDeletesATask()
        TestHome.Prepare()
        Dim objTask As New AldeBex.clsScheduleTask

        Assert.Equal("1", objTask.CreateTask("D", "OutsideHostTest", "", "12", Now.AddMinutes(5), True))
        Assert.NotNull(objTask.GetTask("outsidehosttest"))
        Assert.Equal("1", objTask.DeleteTask("OutsideHostTest"))
        Assert.Null(objTask.GetTask("OutsideHostTest"))
    End Sub

End Class
