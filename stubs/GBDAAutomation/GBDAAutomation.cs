// Stands in for the OPC DA automation wrapper (GBDAAutomation): a data-access server serving the process-data file.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using ProcessData;

namespace GBDAAutomation
{
    public enum OPCServerState { OPCRunning = 1, OPCDisconnected = 6 }
    public enum OPCSERVERSTATES { OPCRunning = 1, OPCDisconnected = 6 }
    [Flags] public enum OPCBROWSEACCESSRIGHTS { OPC_READABLE = 1, OPC_WRITEABLE = 2 }
    public enum OPCDATASOURCE { OPCCache = 1, OPCDEVICE = 2 }

    /// <summary>Connect needs the process-data file; the server's name is the file's name.</summary>
    public class OPCServer
    {
        public OPCServer() { ServerState = OPCServerState.OPCDisconnected; }

        public OPCServerState ServerState { get; private set; }
        public OPCGroups OPCGroups { get; private set; }

        /// <summary>A 1-based array of server names, as automation arrays are.</summary>
        public Array GetOPCServers(string node = "")
        {
            string[] strNames = File.Exists(ProcessDataFile.FilePath) ? new[] { Path.GetFileNameWithoutExtension(ProcessDataFile.FilePath) } : new string[0];
            Array arrServers = Array.CreateInstance(typeof(object), new[] { strNames.Length }, new[] { 1 });
            for (int i = 0; i < strNames.Length; i++) arrServers.SetValue(strNames[i], i + 1);
            return arrServers;
        }

        public void Connect(string progID, string node = "")
        {
            ProcessDataFile.CheckReachable();
            OPCGroups = new OPCGroups();
            ServerState = OPCServerState.OPCRunning;
        }

        public void Disconnect()
        {
            OPCGroups = null;
            ServerState = OPCServerState.OPCDisconnected;
        }

        public OPCBrowser CreateBrowser()
        {
            if (ServerState != OPCServerState.OPCRunning) throw new InvalidOperationException("The server is not connected.");
            return new OPCBrowser();
        }
    }

    /// <summary>
    /// The tags of the process-data file are leaves of the root, with the tag as item id; there are no
    /// branches. For Each walks the names last shown by ShowBranches or ShowLeafs.
    /// </summary>
    public class OPCBrowser : IEnumerable
    {
        private string[] strShown = new string[0];
        private string[] strPosition = new string[0];

        public OPCBROWSEACCESSRIGHTS AccessRights { get; set; }
        public int Count { get { return strShown.Length; } }

        public void MoveToRoot() { strPosition = new string[0]; }
        public void MoveUp() { if (strPosition.Length > 0) strPosition = strPosition.Take(strPosition.Length - 1).ToArray(); }
        public void MoveDown(string branch) { throw new ArgumentException("No such branch: " + branch); }

        public void MoveTo(string[] branches)
        {
            if (branches.Length > 0) throw new ArgumentException("No such branch: " + string.Join("/", branches));
            strPosition = branches;
        }

        public void ShowBranches() { strShown = new string[0]; }
        public void ShowLeafs() { strShown = strPosition.Length == 0 ? ProcessDataFile.Tags() : new string[0]; }
        public string GetItemID(string leaf) { return leaf; }
        public IEnumerator GetEnumerator() { return strShown.GetEnumerator(); }
    }

    public class OPCGroups
    {
        private readonly List<OPCGroup> lstGroups = new List<OPCGroup>();
        private int intNextHandle = 1;

        public OPCGroup Add(string name = "")
        {
            var objGroup = new OPCGroup { ServerHandle = intNextHandle++ };
            lstGroups.Add(objGroup);
            return objGroup;
        }

        /// <summary>Removes the group with this server handle; an unknown handle is refused.</summary>
        public void Remove(object serverHandle)
        {
            if (lstGroups.RemoveAll(g => g.ServerHandle == Convert.ToInt32(serverHandle)) == 0) throw new ArgumentException("No such group: " + serverHandle);
        }
    }

    public class OPCGroup
    {
        public int ServerHandle { get; internal set; }
        public bool IsActive { get; set; }
        public bool IsSubscribed { get; set; }
        public OPCItems OPCItems { get; } = new OPCItems();
    }

    public class OPCItems : IEnumerable
    {
        private readonly List<OPCItem> lstItems = new List<OPCItem>();

        /// <summary>
        /// Arrays are 1-based: slots 1..numItems of itemIDs and clientHandles are read, and serverHandles
        /// and errors come back 1-based. A tag missing from the file gets error code 1 and is not added.
        /// </summary>
        public void AddItems(int numItems, ref Array itemIDs, ref Array clientHandles, out Array serverHandles, out Array errors)
        {
            serverHandles = Array.CreateInstance(typeof(int), new[] { numItems }, new[] { 1 });
            errors = Array.CreateInstance(typeof(int), new[] { numItems }, new[] { 1 });
            string[] strTags = ProcessDataFile.Tags();
            for (int i = 1; i <= numItems; i++)
            {
                string strTag = Convert.ToString(itemIDs.GetValue(i));
                if (!strTags.Contains(strTag)) { errors.SetValue(1, i); continue; }
                lstItems.Add(new OPCItem { ItemID = strTag, ClientHandle = Convert.ToInt32(clientHandles.GetValue(i)), ServerHandle = lstItems.Count + 1 });
                serverHandles.SetValue(lstItems.Count, i);
                errors.SetValue(0, i);
            }
        }

        public IEnumerator GetEnumerator() { return lstItems.GetEnumerator(); }
    }

    public class OPCItem
    {
        public string ItemID { get; internal set; }
        public int ClientHandle { get; internal set; }
        public int ServerHandle { get; internal set; }
        public object Value { get; private set; }

        /// <summary>Reads the tag's value now (interpolated from the file); quality 192 good, 0 bad.</summary>
        public void Read(OPCDATASOURCE source, out object value, out object quality, out object timestamp)
        {
            Sample objSample = ProcessDataFile.Interpolate(ItemID, DateTime.Now);
            if (objSample == null) throw new InvalidOperationException("No value yet for " + ItemID);
            Value = value = objSample.Value;
            quality = objSample.Good ? 192 : 0;
            timestamp = objSample.Time;
        }
    }
}
