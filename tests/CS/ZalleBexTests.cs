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
    }
}
