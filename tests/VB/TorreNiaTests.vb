Public Class TorreNiaTests

    Private Shared Function RecipeTable() As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("LogDateTime", GetType(DateTime))
        dt.Columns.Add("[45]", GetType(String))
        Dim t0 As New DateTime(2024, 1, 5, 10, 0, 0)
        Dim values() As String = {"A", "A", "A", "B", "B", "B", "B"}
        For i As Integer = 0 To values.Length - 1
            dt.Rows.Add(t0.AddSeconds(i * 5), values(i))
        Next
        Return dt
    End Function

    <Fact>
    Public Sub GetRecipeRecords_TakesTheRowSecondsAfterEachChange()
        Dim result As DataTable = TorreNia.TorreNia.GetRecipeRecords(RecipeTable(), "[45]", "5")
        Assert.Equal(2, result.Rows.Count)
        Assert.Equal(New DateTime(2024, 1, 5, 10, 0, 5), CDate(result.Rows(0)("LogDateTime")))
        Assert.Equal(New DateTime(2024, 1, 5, 10, 0, 20), CDate(result.Rows(1)("LogDateTime")))
    End Sub

    <Fact>
    Public Sub GetRecipeRecords_ReturnsTheSourceWhenTheSecondsAreNotANumber()
        Dim result As DataTable = TorreNia.TorreNia.GetRecipeRecords(RecipeTable(), "[45]", "x")
        Assert.Equal(7, result.Rows.Count)
    End Sub

End Class
