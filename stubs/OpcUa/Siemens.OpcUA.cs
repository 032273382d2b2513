// Stands in for the OPC UA client helper (namespace Siemens.OpcUA): discovery, connect and browse of a server serving the process-data file.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Opc.Ua;
using ProcessData;

namespace Siemens.OpcUA
{
    public delegate void CertificateEventHandler(CertificateValidator validator, CertificateValidationEventArgs e);

    public class Subscription { }

    /// <summary>Any opc.tcp address leads to the one server; its name is the process-data file's name.</summary>
    public class Discovery
    {
        internal static ApplicationDescription Describe(Uri discoveryUrl)
        {
            ProcessDataFile.CheckReachable();
            if (discoveryUrl.Scheme != "opc.tcp") throw new ArgumentException("Not an opc.tcp address: " + discoveryUrl);
            return new ApplicationDescription
            {
                ApplicationName = new LocalizedText { Text = Path.GetFileNameWithoutExtension(ProcessDataFile.FilePath) },
                DiscoveryUrls = new List<string> { discoveryUrl.ToString() }
            };
        }

        public void FindServers(Uri discoveryUrl, ref ApplicationDescriptionCollection servers)
        {
            servers = new ApplicationDescriptionCollection { Describe(discoveryUrl) };
        }

        public void GetEndpoints(Uri discoveryUrl, ref EndpointDescriptionCollection endpoints)
        {
            endpoints = new EndpointDescriptionCollection
            {
                new EndpointDescription
                {
                    EndpointUrl = discoveryUrl.ToString(),
                    Server = Describe(discoveryUrl),
                    SecurityMode = MessageSecurityMode.None,
                    SecurityPolicyUri = "http://opcfoundation.org/UA/SecurityPolicy#None"
                }
            };
        }
    }

    /// <summary>The Objects folder holds one variable per tag of the process-data file.</summary>
    public class Server
    {
        private bool blnConnected;

        public event CertificateEventHandler CertificateEvent;

        public void Connect(string endpointUrl)
        {
            Discovery.Describe(new Uri(endpointUrl));
            if (CertificateEvent != null) CertificateEvent(new CertificateValidator(), new CertificateValidationEventArgs());
            blnConnected = true;
        }

        public void Disconnect() { blnConnected = false; }

        public void Browse(NodeId nodeToBrowse, ref ReferenceDescriptionCollection references)
        {
            if (!blnConnected) throw new InvalidOperationException("The server is not connected.");
            references = new ReferenceDescriptionCollection();
            if (nodeToBrowse != new NodeId(Objects.ObjectsFolder, 0)) return;
            references.AddRange(ProcessDataFile.Tags().Select(t => new ReferenceDescription
            {
                ReferenceTypeId = ReferenceTypes.Organizes,
                NodeId = new NodeId(t, 1),
                BrowseName = new QualifiedName { Name = t },
                NodeClass = NodeClass.Variable
            }));
        }

        public Subscription AddSubscription(int publishingInterval)
        {
            if (!blnConnected) throw new InvalidOperationException("The server is not connected.");
            return new Subscription();
        }
    }
}
