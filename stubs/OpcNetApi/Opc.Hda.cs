// Stands in for the OPC .NET API's HDA client (namespace Opc.Hda): a history server serving the process-data file.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using ProcessData;

namespace Opc.Hda
{
    public class Time
    {
        internal readonly DateTime dtValue;
        public Time(DateTime value) { dtValue = value; }
    }

    public class Item : ItemIdentifier
    {
        public int AggregateID { get; set; }
    }

    public class ItemValue
    {
        public object Value { get; set; }
        public DateTime Timestamp { get; set; }
    }

    public class ItemValueCollection : ItemIdentifier, IEnumerable<ItemValue>
    {
        internal readonly List<ItemValue> lstValues = new List<ItemValue>();
        public int Count { get { return lstValues.Count; } }
        public ItemValue this[int index] { get { return lstValues[index]; } }
        public IEnumerator<ItemValue> GetEnumerator() { return lstValues.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return lstValues.GetEnumerator(); }
    }

    public class ServerStatus
    {
    }

    public enum Operator { Equal = 1 }

    public class BrowseFilter
    {
        public int AttributeID { get; set; }
        public Operator Operator { get; set; }
    }

    public class BrowseElement : ItemIdentifier
    {
        public string Name { get; set; }
    }

    public interface IBrowser : IDisposable
    {
        BrowseElement[] Browse(ItemIdentifier itemID);
    }

    /// <summary>
    /// The tags of the process-data file, flat under the root; items below them have no children.
    /// </summary>
    internal class TagBrowser : IBrowser
    {
        public BrowseElement[] Browse(ItemIdentifier itemID)
        {
            if (itemID != null) return new BrowseElement[0];
            return ProcessDataFile.Tags().Select(t => new BrowseElement { Name = t, ItemName = t }).ToArray();
        }

        public void Dispose() { }
    }

    /// <summary>
    /// Connect needs the process-data file. Created items are kept until released; only tags found in the
    /// file are created and validated.
    /// </summary>
    public class Server : Opc.Server
    {
        private readonly List<ItemIdentifier> lstItems = new List<ItemIdentifier>();
        private int intNextHandle = 1;

        /// <summary>
        /// The factory argument is neither kept nor used here, while the OPC .NET API's Server
        /// connects through the factory it is given.
        /// </summary>
        public Server(OpcCom.Factory factory, URL url) { Url = url; }

        public URL Url { get; set; }
        public bool IsConnected { get; private set; }
        public ItemIdentifier[] Items { get { return lstItems.ToArray(); } }

        public void Connect()
        {
            ProcessDataFile.CheckReachable();
            IsConnected = true;
        }

        public void Disconnect()
        {
            CheckConnected();
            lstItems.Clear();
            IsConnected = false;
        }

        public override void Dispose() { lstItems.Clear(); IsConnected = false; }

        private void CheckConnected()
        {
            if (!IsConnected) throw new InvalidOperationException("The server is not connected.");
        }

        private IdentifiedResult Result(ItemIdentifier item, bool blnOk)
        {
            return new IdentifiedResult { ItemName = item.ItemName, ItemPath = item.ItemPath, ServerHandle = item.ServerHandle, ResultID = blnOk ? ResultID.S_OK : ResultID.E_UNKNOWN_ITEM_NAME };
        }

        public IdentifiedResult[] CreateItems(ItemIdentifier[] items)
        {
            CheckConnected();
            string[] strTags = ProcessDataFile.Tags();
            return items.Select(i =>
            {
                if (!strTags.Contains(i.ItemName)) return Result(i, false);
                var objItem = new ItemIdentifier(i.ItemPath, i.ItemName) { ServerHandle = intNextHandle++ };
                lstItems.Add(objItem);
                return Result(objItem, true);
            }).ToArray();
        }

        public IdentifiedResult[] ValidateItems(ItemIdentifier[] items)
        {
            CheckConnected();
            string[] strTags = ProcessDataFile.Tags();
            return items.Select(i => Result(i, strTags.Contains(i.ItemName))).ToArray();
        }

        public IdentifiedResult[] ReleaseItems(ItemIdentifier[] items)
        {
            CheckConnected();
            return items.Select(i => Result(i, lstItems.RemoveAll(x => Equals(x.ServerHandle, i.ServerHandle)) > 0)).ToArray();
        }

        /// <summary>
        /// The filters are not applied. Each filter gets S_OK and the browser lists every tag,
        /// whereas an OPC HDA server limits the browse to items whose attributes match the filters.
        /// </summary>
        public IBrowser CreateBrowser(BrowseFilter[] filters, out ResultID[] results)
        {
            CheckConnected();
            results = (filters ?? new BrowseFilter[0]).Select(f => ResultID.S_OK).ToArray();
            return new TagBrowser();
        }

        /// <summary>
        /// Interpolated values (the only aggregate the callers ask for) at the start of each interval of
        /// resampleInterval seconds from startTime up to endTime; no value where the tag has no row yet.
        /// </summary>
        public ItemValueCollection[] ReadProcessed(Time startTime, Time endTime, decimal resampleInterval, Item[] items)
        {
            CheckConnected();
            List<Sample> lstAll = ProcessDataFile.ReadAll();
            TimeSpan tsStep = resampleInterval > 0 ? TimeSpan.FromSeconds((double)resampleInterval) : endTime.dtValue - startTime.dtValue;
            if (tsStep <= TimeSpan.Zero) throw new ArgumentException("The time range is empty.");
            var lstResults = new List<ItemValueCollection>();
            // Item.AggregateID is never read, so every item is interpolated whatever aggregate it
            // asks for. An OPC HDA server computes the aggregate that was requested.
            foreach (Item objItem in items)
            {
                var objValues = new ItemValueCollection { ItemName = objItem.ItemName, ItemPath = objItem.ItemPath, ServerHandle = objItem.ServerHandle };
                List<Sample> lstRows = lstAll.Where(s => s.Tag == objItem.ItemName).ToList();
                for (DateTime dtTime = startTime.dtValue; dtTime < endTime.dtValue; dtTime += tsStep)
                {
                    Sample objSample = ProcessDataFile.Interpolate(lstRows, dtTime);
                    if (objSample != null) objValues.lstValues.Add(new ItemValue { Value = objSample.Value, Timestamp = dtTime });
                }
                lstResults.Add(objValues);
            }
            return lstResults.ToArray();
        }
    }
}
