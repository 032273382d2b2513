// Stands in for the OPC .NET API's COM layer (namespace OpcCom): the factory and the local server list.
using System.IO;

namespace OpcCom
{
    public class Factory : System.IDisposable
    {
        public void Dispose() { }
    }

    public class ServerEnumerator
    {
        /// <summary>One HDA server, named after the process-data file, while that file exists.</summary>
        public Opc.Server[] GetAvailableServers(Opc.Specification specification, string host, object connectData)
        {
            if (!File.Exists(ProcessData.ProcessDataFile.FilePath)) return new Opc.Server[0];
            return new Opc.Server[] { new Opc.Hda.Server(new Factory(), null) { Name = Path.GetFileNameWithoutExtension(ProcessData.ProcessDataFile.FilePath) } };
        }
    }
}
