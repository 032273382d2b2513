using System.Net;
using System.Net.Sockets;
using System.Windows.Forms;
using Xunit;

public class BradaRoTests
{
    /// <summary>
    /// The custom function a backup schedule names runs by reflection and writes its EVENTHISTORY row on the
    /// source's SQL Server: the server at the connection string receives the client's first packet (TDS
    /// pre-login, type 0x12). The refused login is shown in a message box, which a timer answers.
    /// </summary>
    [Fact]
    public void BackupCustomFunction_SendsTheEventToTheSourceSqlServer()
    {
        var objServer = new TcpListener(IPAddress.Loopback, 0);
        objServer.Start();
        int intFirstByte = -1;
        var objAccept = objServer.AcceptTcpClientAsync().ContinueWith(t => { using (var c = t.Result) intFirstByte = c.GetStream().ReadByte(); });
        var tmrAnswer = new Timer { Interval = 50, Enabled = true };
        tmrAnswer.Tick += (s, e) => { foreach (Form f in Application.OpenForms) if (f.GetType().Name.Contains("MessageBox")) { f.Close(); break; } };

        new BradaRo.clsBackup_Custom("SRKProcess_BrilaNia_JC005_JC006", "Daily Database Backup Completed Successfully.",
            "Data Source=127.0.0.1," + ((IPEndPoint)objServer.LocalEndpoint).Port + ";Initial Catalog=Plant;User ID=sa;Password=x;Connect Timeout=5", 0);

        tmrAnswer.Dispose();
        objServer.Stop();
        Assert.True(objAccept.Wait(5000));
        Assert.Equal(0x12, intFirstByte);
    }
}
