// Stands in for the OPC .NET API's common types (namespace Opc) used by the OPC HDA reads.
using System;

namespace Opc
{
    public class URL
    {
        private readonly string strUrl;
        public URL(string url) { strUrl = url; }
        public override string ToString() { return strUrl; }
    }

    public class Specification
    {
        public static readonly Specification COM_HDA_10 = new Specification();
    }

    /// <summary>A server as the enumerator lists it.</summary>
    public class Server : IDisposable
    {
        public string Name { get; set; }
        public virtual void Dispose() { }
    }

    public class ItemIdentifier
    {
        public ItemIdentifier() { }
        public ItemIdentifier(string itemName) { ItemName = itemName; }
        public ItemIdentifier(string itemPath, string itemName) { ItemPath = itemPath; ItemName = itemName; }
        public string ItemName { get; set; }
        public string ItemPath { get; set; }
        public object ServerHandle { get; set; }
    }

    /// <summary>Its text names the outcome; a success contains "_OK".</summary>
    public class ResultID
    {
        public static readonly ResultID S_OK = new ResultID("S_OK");
        public static readonly ResultID E_UNKNOWN_ITEM_NAME = new ResultID("E_UNKNOWN_ITEM_NAME");
        private readonly string strName;
        private ResultID(string name) { strName = name; }
        public override string ToString() { return strName; }
    }

    public class IdentifiedResult : ItemIdentifier
    {
        public ResultID ResultID { get; set; }
    }
}
