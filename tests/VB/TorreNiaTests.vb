''' <summary>
''' Tests TorreNia.TorreNia's shared functions, each of which reduces a table of logged rows to the
''' rows it keeps. RecipeTable and ProcessTable build the inputs. RecipeTable holds seven rows five
''' seconds apart, in which column [45] changes from A to B. ProcessTable turns each character of
''' its strings into one row a minute. Minutes renders a result as a comma list of the minute of
''' each kept row, so each test compares a parameter string (with 120 as the last argument) against
''' a short expected list. Nothing is shared between tests, because each builds its own table.
''' </summary>
Public Class TorreNiaTests

    Private Shared Function RecipeTable() As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("LogDateTime", GetType(DateTime))
        dt.Columns.Add("[45]", GetType(String))
        Dim t0 As New DateTime(2024, 1, 5, 10, 0, 0)
        ' The value changes from A to B at the fourth row, which is 10:00:15; the rows run from
        ' 10:00:00 to 10:00:30.
        Dim values() As String = {"A", "A", "A", "B", "B", "B", "B"}
        For i As Integer = 0 To values.Length - 1
            dt.Rows.Add(t0.AddSeconds(i * 5), values(i))
        Next
        Return dt
    End Function

    <Fact>
    Public Sub GetRecipeRecords_TakesTheRowSecondsAfterEachChange()
        ' With "5" seconds, the kept rows are 10:00:05, five seconds after the first row, and
        ' 10:00:20, five seconds after the change at 10:00:15.
        Dim result As DataTable = TorreNia.TorreNia.GetRecipeRecords(RecipeTable(), "[45]", "5")
        Assert.Equal(2, result.Rows.Count)
        Assert.Equal(New DateTime(2024, 1, 5, 10, 0, 5), CDate(result.Rows(0)("LogDateTime")))
        Assert.Equal(New DateTime(2024, 1, 5, 10, 0, 20), CDate(result.Rows(1)("LogDateTime")))
    End Sub

    <Fact>
    Public Sub GetRecipeRecords_ReturnsTheSourceWhenTheSecondsAreNotANumber()
        ' A seconds argument that is not a number gives back all seven source rows.
        Dim result As DataTable = TorreNia.TorreNia.GetRecipeRecords(RecipeTable(), "[45]", "x")
        Assert.Equal(7, result.Rows.Count)
    End Sub

    ' Process table of the custom functions: one row a minute from 10:00, columns [1] process, [2] phase,
    ' [3] comm fail, [4] a value, named as the engine's pivot names them.
    Private Shared Function ProcessTable(strProcess As String, Optional strPhase As String = "AAAAAAAAAA", Optional strCommFail As String = "0000000000") As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("LogDateTime", GetType(DateTime))
        For Each strColumn As String In {"[1]", "[2]", "[3]", "[4]"}
            dt.Columns.Add(strColumn, GetType(String))
        Next
        ' Row i is at minute i and takes character i of each string, with value 10+i; the phase
        ' and comm-fail strings must be at least as long as the process string, or indexing them
        ' throws.
        For i As Integer = 0 To strProcess.Length - 1
            dt.Rows.Add(New DateTime(2024, 1, 5, 10, i, 0), strProcess(i), strPhase(i), strCommFail(i), (10 + i).ToString)
        Next
        Return dt
    End Function

    Private Shared Function Minutes(dt As DataTable) As String
        ' Only the Minute part is kept, so this rendering is only unambiguous while every row
        ' falls within one hour.
        Return String.Join(",", dt.AsEnumerable().Select(Function(r) CDate(r("LogDateTime")).Minute))
    End Function

    <Fact>
    Public Sub GetProcessTable_TakesProcessAndPhaseChangesAndSkipsIdleRows()
        ' The process goes 0→1 at minute 1, 1→0 at minute 5 and 0→1 at minute 7, and the phase
        ' goes A→B at minute 3 and B→C at minute 8, which gives 1,3,5,7,8.
        Dim result As DataTable = TorreNia.TorreNia.GetProcessTable(ProcessTable("0111100111", "AAABBBBBCC"), "1,0|2,0,0|3,0", 120)
        Assert.Equal("1,3,5,7,8", Minutes(result))
        Assert.Equal("[1]", result.Columns(1).ColumnName)
    End Sub

    <Fact>
    Public Sub GetProcessTable_ReturnsNoRowsForAParameterOfTheWrongShape()
        ' A parameter with two pipe parts instead of the three used above yields an empty table
        ' rather than an error.
        Assert.Equal(0, TorreNia.TorreNia.GetProcessTable(ProcessTable("0111100111"), "1,0|2,0", 120).Rows.Count)
    End Sub

    <Fact>
    Public Sub GetRMGProcessTable_RepeatsActiveValuesAndDropsIgnoredOnes()
        Assert.Equal("1,2,3,4,5,6", Minutes(TorreNia.TorreNia.GetRMGProcessTable(ProcessTable("0112223300"), "1@1#60,2#0@0|3", 120)))
    End Sub

    <Fact>
    Public Sub GetRMGProcessTable_KeepsTheRowsWhenEveryValueIsActiveOrIgnored()
        Assert.Equal("1,2,3,4,5,6", Minutes(TorreNia.TorreNia.GetRMGProcessTable(ProcessTable("0112211000"), "1@1#60,2#0@0|3", 120)))
    End Sub

    <Fact>
    Public Sub GetBlenderProcessTable_StartsAtThePhaseAndJumpsIdleRows()
        Assert.Equal("2,4,5,7,9", Minutes(TorreNia.TorreNia.GetBlenderProcessTable(ProcessTable("0111100111", "0011110111"), "1|2|3", 120)))
    End Sub

    <Fact>
    Public Sub GetCompressionProcessTable_AddsTheSettledRowAfterEachStart()
        Assert.Equal("1,2,4,5,7,8", Minutes(TorreNia.TorreNia.GetCompressionProcessTable(ProcessTable("0111100111"), "1,1,60|3", 120)))
    End Sub

    <Fact>
    Public Sub GetCFMProcessTable_EndsAtTheEndValue()
        Assert.Equal("1,3,4", Minutes(TorreNia.TorreNia.GetCFMProcessTable(ProcessTable("0111221120"), "1,1,2|3", 120)))
    End Sub

    <Fact>
    Public Sub GetROLLCOMPACTORProcessTable_TakesTheRowSecondsAfterEachStart()
        Assert.Equal("3,5,9", Minutes(TorreNia.TorreNia.GetROLLCOMPACTORProcessTable(ProcessTable("0111100111"), "1,1,120|3", 120)))
    End Sub

    <Fact>
    Public Sub QUADANO_PROCESS_TABLE_SamplesWhileTheProcessRuns()
        Assert.Equal("0,1,3,5,7,9", Minutes(TorreNia.TorreNia.QUADANO_PROCESS_TABLE(ProcessTable("0111100111", strCommFail:="0000001000"), "3,CF|1@1@PR", 120)))
    End Sub

    <Fact>
    Public Sub GetBINWASHERTables_FindTheParameterRowAndTheCycleTimes()
        Assert.Equal("4", Minutes(TorreNia.TorreNia.GetBINWASHERParameterTable(ProcessTable("0111100111", "AAABBBBBCC"), "2,B,60", 120)))
        Dim result As DataTable = TorreNia.TorreNia.GetBINWASHERCycleTable(ProcessTable("0111100111", "AAABBBBBCC"), "B", 120)
        ' Column [2] of the cycle table holds 10:03, the first minute at which the phase is B.
        Assert.Equal(New DateTime(2024, 1, 5, 10, 3, 0), CDate(result.Rows(0)("[2]")))
    End Sub

    <Fact>
    Public Sub GetAlarmEventTable_ListsTheUnitsAlarmsWithTheOtherTagBeside()
        Dim dtSource As New DataTable
        dtSource.Columns.Add("TagConfigId", GetType(Long))
        dtSource.Columns.Add("LogDateTime", GetType(DateTime))
        dtSource.Columns.Add("Value")
        dtSource.Columns.Add("Quality")
        ' Tag 7 logs 1 twice at minute 0 and then 0 at minute 1, while tag 9 logs 50 and then 55;
        ' the expected result has one row per minute, with tag 9's value alongside in column [9].
        For Each objRow As Object() In New Object()() {New Object() {7L, 0, "1"}, New Object() {7L, 0, "1"}, New Object() {9L, 0, "50"}, New Object() {7L, 1, "0"}, New Object() {9L, 1, "55"}}
            dtSource.Rows.Add(objRow(0), New DateTime(2024, 1, 5, 10, objRow(1), 0), objRow(2), "OPCGood")
        Next
        Dim dtControl As New DataTable
        For Each strColumn As String In {"UnitId", "ReportId", "TagConfigId"}
            dtControl.Columns.Add(strColumn, GetType(Long))
        Next
        dtControl.Columns.Add("ProductId")
        dtControl.Columns.Add("TagPath")
        dtControl.Rows.Add(1L, 5L, 7L, Nothing, "M1_A_HIGH")
        dtControl.Rows.Add(1L, 5L, 9L, Nothing, "M1_SPEED")
        Dim dtForm As New DataTable
        dtForm.Columns.Add("Sub_UnitId")
        dtForm.Rows.Add("1")

        Dim result As DataTable = TorreNia.TorreNia.GetAlarmEventTable(dtSource, "ALARM|9", dtControl, dtForm, Nothing)
        Assert.Equal("0,1", Minutes(result))
        Assert.Equal({"1", "0"}, result.AsEnumerable().Select(Function(r) r("Value").ToString).ToArray())
        Assert.Equal({"50", "55"}, result.AsEnumerable().Select(Function(r) r("[9]").ToString).ToArray())
    End Sub

End Class
