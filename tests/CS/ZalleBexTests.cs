/*
 * Tests that ZalleBex, given an operation name, a DataTable and a ref output table, writes
 * description text into the input's rows, and that a null output reference comes back holding a
 * table with the written value.
 */
using System.Data;
using Xunit;

public class ZalleBexTests
{
    [Fact]
    public void ControllerDescription_WritesTheControllerOfRowZero()
    {
        var dt = new DataTable();
        dt.Columns.Add("BTag237"); dt.Columns.Add("BTag202"); dt.Columns.Add("Controller_Desc");
        dt.Rows.Add("1", "0", "");
        var output = dt;
        new ZalleBex.ZalleBex("Controller_Description", dt, ref output);
        Assert.Equal("pH Controller", dt.Rows[0]["Controller_Desc"]);
        // A null output checks that the constructor assigns a table to the ref parameter.
        DataTable fresh = null;
        new ZalleBex.ZalleBex("Controller_Description", dt, ref fresh);
        Assert.Equal("pH Controller", fresh.Rows[0]["Controller_Desc"]);
    }
    [Fact]
    public void EndConditionTable_WritesTheConditionOfEachStep()
    {
        var dt = new DataTable();
        foreach (var c in new[] { "ITag201", "ITag202", "ITag203", "ITag206", "ITag207", "ITag208", "BTag258", "FTag58", "STag1", "TValue1", "TValue2", "TValue3" })
            dt.Columns.Add(c);
        // The asserts expect "01", "30", "00" to become "01:30:00 HH:MM:SS", FTag58's "7.2" to
        // become ">= 7.2 pH", and STag1 to pass through unchanged.
        dt.Rows.Add("1", "3", "20", "01", "30", "00", "1", "7.2", "Manual", "", "", "");
        var output = dt;
        new ZalleBex.ZalleBex("End_Condition_Table", dt, ref output);
        Assert.Equal("01:30:00 HH:MM:SS", dt.Rows[0]["TValue1"]);
        Assert.Equal(">= 7.2 pH", dt.Rows[0]["TValue2"]);
        Assert.Equal("Manual", dt.Rows[0]["TValue3"]);
    }
}
